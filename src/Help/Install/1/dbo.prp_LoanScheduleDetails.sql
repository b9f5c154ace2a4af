-- Loan repayments taken on payslips (ScheduleNo is prp_LoanSchedules.LoanScheduleID, PaySlipID the payslip). AmtPaid is what dbo.TotalLoanAmtPaidWithNotPosted sums (posted or not).
CREATE TABLE dbo.prp_LoanScheduleDetails (
    ScheduleDetailsNo int IDENTITY(1,1) NOT NULL PRIMARY KEY,
    ScheduleNo        int NOT NULL,
    PaySlipID         int NOT NULL DEFAULT 0,
    PayMonth          int NOT NULL,
    PayYear           int NOT NULL,
    AmtRequired       decimal(18,2) NOT NULL DEFAULT 0,
    AmtPaid           decimal(18,2) NOT NULL DEFAULT 0,
    IsPosted          int NOT NULL DEFAULT 0
)
