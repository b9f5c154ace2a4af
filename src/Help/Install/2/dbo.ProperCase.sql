-- Returns the text with the first letter of every word in upper case and the rest in lower case:
-- 'jOHN  doe' gives 'John  Doe'. Words are separated by spaces. NULL gives NULL.
CREATE FUNCTION dbo.ProperCase (@Text nvarchar(4000))
RETURNS nvarchar(4000)
AS
BEGIN
    DECLARE @Result nvarchar(4000)
    DECLARE @Pos int
    DECLARE @Len int
    DECLARE @Char nvarchar(1)
    DECLARE @NewWord int

    IF @Text IS NULL
        RETURN NULL

    SET @Result = ''
    SET @Pos = 1
    SET @Len = LEN(@Text)
    SET @NewWord = 1
    WHILE @Pos <= @Len
    BEGIN
        SET @Char = SUBSTRING(@Text, @Pos, 1)
        IF @NewWord = 1
            SET @Result = @Result + UPPER(@Char)
        ELSE
            SET @Result = @Result + LOWER(@Char)
        IF @Char = ' '
            SET @NewWord = 1
        ELSE
            SET @NewWord = 0
        SET @Pos = @Pos + 1
    END
    RETURN @Result
END
