' Stand-in for SQL Server: a small working replacement written for this project.
' T-SQL's built-in functions that SQLite lacks, registered as SQLite functions.
Imports System.Data.SQLite
Imports System.Globalization

Friend Module SqlFunctions
    Public Const DateFormat As String = "yyyy-MM-dd HH:mm:ss.fff"

    Public Sub Register()
        For Each t In {GetType(FnNewId), GetType(FnGetDate), GetType(FnGetUtcDate), GetType(FnSysDateTime), GetType(FnLen), GetType(FnDataLength),
                       GetType(FnCharIndex2), GetType(FnCharIndex3), GetType(FnYear), GetType(FnMonth), GetType(FnDay),
                       GetType(FnDateAdd), GetType(FnDateDiff), GetType(FnDatePart), GetType(FnServerProperty)}
            SQLiteFunction.RegisterFunction(t)
        Next
    End Sub

    Public Function ToDate(v As Object) As Date?
        If v Is Nothing OrElse TypeOf v Is DBNull Then Return Nothing
        If TypeOf v Is Date Then Return CDate(v)
        Return Date.Parse(Convert.ToString(v, CultureInfo.InvariantCulture), CultureInfo.InvariantCulture)
    End Function

    ''' <summary>A date as SQLite keeps it, to SQL Server datetime's 1/300 second, so that it reads back
    ''' and compares equal after a round trip through the client.</summary>
    Public Function DateText(d As Date) As String
        Dim ms = Math.Round(Math.Round(d.TimeOfDay.TotalMilliseconds * 0.3) / 0.3)
        Return d.Date.AddMilliseconds(ms).ToString(DateFormat, CultureInfo.InvariantCulture)
    End Function

    Public Function Part(v As Object) As String
        Select Case Convert.ToString(v).ToLowerInvariant()
            Case "year", "yy", "yyyy" : Return "year"
            Case "quarter", "qq", "q" : Return "quarter"
            Case "month", "mm", "m" : Return "month"
            Case "dayofyear", "dy", "y" : Return "dayofyear"
            Case "day", "dd", "d" : Return "day"
            Case "week", "wk", "ww" : Return "week"
            Case "weekday", "dw" : Return "weekday"
            Case "hour", "hh" : Return "hour"
            Case "minute", "mi", "n" : Return "minute"
            Case "second", "ss", "s" : Return "second"
            Case "millisecond", "ms" : Return "millisecond"
            ' Parts that SQL Server accepts but this list lacks, such as microsecond, nanosecond
            ' and iso_week, throw here.
            Case Else : Throw New ArgumentException("Unknown date part " & Convert.ToString(v))
        End Select
    End Function
End Module

<SQLiteFunction(Name:="NEWID", Arguments:=0, FuncType:=FunctionType.Scalar)>
Friend Class FnNewId
    Inherits SQLiteFunction
    Public Overrides Function Invoke(args As Object()) As Object
        ' The GUID text comes out in lower case. SQL Server's NEWID shows a uniqueidentifier in
        ' upper case when it is read as text.
        Return Guid.NewGuid().ToString()
    End Function
End Class

<SQLiteFunction(Name:="GETDATE", Arguments:=0, FuncType:=FunctionType.Scalar)>
Friend Class FnGetDate
    Inherits SQLiteFunction
    Public Overrides Function Invoke(args As Object()) As Object
        Return DateText(Date.Now)
    End Function
End Class

<SQLiteFunction(Name:="SYSDATETIME", Arguments:=0, FuncType:=FunctionType.Scalar)>
Friend Class FnSysDateTime
    Inherits SQLiteFunction
    Public Overrides Function Invoke(args As Object()) As Object
        ' This value is rounded to datetime's 1/300 second, the same as GETDATE. SQL Server's
        ' SYSDATETIME returns a datetime2 that is precise to 100 nanoseconds.
        Return DateText(Date.Now)
    End Function
End Class

<SQLiteFunction(Name:="GETUTCDATE", Arguments:=0, FuncType:=FunctionType.Scalar)>
Friend Class FnGetUtcDate
    Inherits SQLiteFunction
    Public Overrides Function Invoke(args As Object()) As Object
        Return DateText(Date.UtcNow)
    End Function
End Class

''' <summary>LEN: characters without the trailing blanks.</summary>
<SQLiteFunction(Name:="LEN", Arguments:=1, FuncType:=FunctionType.Scalar)>
Friend Class FnLen
    Inherits SQLiteFunction
    Public Overrides Function Invoke(args As Object()) As Object
        If TypeOf args(0) Is DBNull Then Return DBNull.Value
        Return CLng(Convert.ToString(args(0), CultureInfo.InvariantCulture).TrimEnd(" "c).Length)
    End Function
End Class

''' <summary>DATALENGTH: bytes of a binary value, two a character of a string (nvarchar).</summary>
<SQLiteFunction(Name:="DATALENGTH", Arguments:=1, FuncType:=FunctionType.Scalar)>
Friend Class FnDataLength
    Inherits SQLiteFunction
    Public Overrides Function Invoke(args As Object()) As Object
        If TypeOf args(0) Is DBNull Then Return DBNull.Value
        If TypeOf args(0) Is Byte() Then Return CLng(CType(args(0), Byte()).Length)
        ' Every value that is not binary counts two bytes per character of its text form, whatever
        ' its type. SQL Server gives a type's storage size, such as 4 for an int or one byte per
        ' character for varchar.
        Return CLng(Convert.ToString(args(0), CultureInfo.InvariantCulture).Length * 2)
    End Function
End Class

''' <summary>CHARINDEX(find, text [, start]): 1-based position, 0 when absent; case-insensitive like the default collation.</summary>
Friend MustInherit Class FnCharIndexBase
    Inherits SQLiteFunction
    Public Overrides Function Invoke(args As Object()) As Object
        If TypeOf args(0) Is DBNull OrElse TypeOf args(1) Is DBNull Then Return DBNull.Value
        Dim find = Convert.ToString(args(0), CultureInfo.InvariantCulture)
        Dim text = Convert.ToString(args(1), CultureInfo.InvariantCulture)
        Dim start = If(args.Length > 2 AndAlso Not TypeOf args(2) Is DBNull, Math.Max(1, Convert.ToInt32(args(2))), 1)
        If start > text.Length Then Return 0L
        Return CLng(text.IndexOf(find, start - 1, StringComparison.OrdinalIgnoreCase) + 1)
    End Function
End Class

<SQLiteFunction(Name:="CHARINDEX", Arguments:=2, FuncType:=FunctionType.Scalar)>
Friend Class FnCharIndex2
    Inherits FnCharIndexBase
End Class

<SQLiteFunction(Name:="CHARINDEX", Arguments:=3, FuncType:=FunctionType.Scalar)>
Friend Class FnCharIndex3
    Inherits FnCharIndexBase
End Class

<SQLiteFunction(Name:="YEAR", Arguments:=1, FuncType:=FunctionType.Scalar)>
Friend Class FnYear
    Inherits SQLiteFunction
    Public Overrides Function Invoke(args As Object()) As Object
        Dim d = ToDate(args(0))
        Return If(d.HasValue, CObj(CLng(d.Value.Year)), DBNull.Value)
    End Function
End Class

<SQLiteFunction(Name:="MONTH", Arguments:=1, FuncType:=FunctionType.Scalar)>
Friend Class FnMonth
    Inherits SQLiteFunction
    Public Overrides Function Invoke(args As Object()) As Object
        Dim d = ToDate(args(0))
        Return If(d.HasValue, CObj(CLng(d.Value.Month)), DBNull.Value)
    End Function
End Class

<SQLiteFunction(Name:="DAY", Arguments:=1, FuncType:=FunctionType.Scalar)>
Friend Class FnDay
    Inherits SQLiteFunction
    Public Overrides Function Invoke(args As Object()) As Object
        Dim d = ToDate(args(0))
        Return If(d.HasValue, CObj(CLng(d.Value.Day)), DBNull.Value)
    End Function
End Class

<SQLiteFunction(Name:="DATEADD", Arguments:=3, FuncType:=FunctionType.Scalar)>
Friend Class FnDateAdd
    Inherits SQLiteFunction
    Public Overrides Function Invoke(args As Object()) As Object
        Dim d = ToDate(args(2))
        If Not d.HasValue OrElse TypeOf args(1) Is DBNull Then Return DBNull.Value
        ' SQL Server truncates a fractional number before adding it. Here week, day, hour, minute,
        ' second and millisecond add the fraction as it is, and CInt rounds it for year, quarter
        ' and month.
        Dim n = Convert.ToDouble(args(1), CultureInfo.InvariantCulture)
        Dim v = d.Value
        Select Case Part(args(0))
            Case "year" : v = v.AddYears(CInt(n))
            Case "quarter" : v = v.AddMonths(CInt(n) * 3)
            Case "month" : v = v.AddMonths(CInt(n))
            Case "week" : v = v.AddDays(n * 7)
            Case "hour" : v = v.AddHours(n)
            Case "minute" : v = v.AddMinutes(n)
            Case "second" : v = v.AddSeconds(n)
            Case "millisecond" : v = v.AddMilliseconds(n)
            Case Else : v = v.AddDays(n)
        End Select
        Return DateText(v)
    End Function
End Class

''' <summary>DATEDIFF: the number of part boundaries crossed between the two dates.</summary>
<SQLiteFunction(Name:="DATEDIFF", Arguments:=3, FuncType:=FunctionType.Scalar)>
Friend Class FnDateDiff
    Inherits SQLiteFunction
    Public Overrides Function Invoke(args As Object()) As Object
        Dim a = ToDate(args(1))
        Dim b = ToDate(args(2))
        If Not a.HasValue OrElse Not b.HasValue Then Return DBNull.Value
        Dim x = a.Value
        Dim y = b.Value
        Select Case Part(args(0))
            Case "year" : Return CLng(y.Year - x.Year)
            Case "quarter" : Return CLng((y.Year - x.Year) * 4 + ((y.Month - 1) \ 3 - (x.Month - 1) \ 3))
            Case "month" : Return CLng((y.Year - x.Year) * 12 + y.Month - x.Month)
            Case "week" : Return CLng(Math.Floor((y.Date.AddDays(-CInt(y.DayOfWeek)) - x.Date.AddDays(-CInt(x.DayOfWeek))).TotalDays / 7))
            Case "hour" : Return CLng(Math.Floor((y - x.Date).TotalHours) - Math.Floor((x - x.Date).TotalHours))
            Case "minute" : Return CLng(Math.Floor((y - x.Date).TotalMinutes) - Math.Floor((x - x.Date).TotalMinutes))
            Case "second" : Return CLng(Math.Floor((y - x.Date).TotalSeconds) - Math.Floor((x - x.Date).TotalSeconds))
            Case "millisecond" : Return CLng((y - x).TotalMilliseconds)
            Case Else : Return CLng((y.Date - x.Date).TotalDays)
        End Select
    End Function
End Class

<SQLiteFunction(Name:="DATEPART", Arguments:=2, FuncType:=FunctionType.Scalar)>
Friend Class FnDatePart
    Inherits SQLiteFunction
    Public Overrides Function Invoke(args As Object()) As Object
        Dim d = ToDate(args(1))
        If Not d.HasValue Then Return DBNull.Value
        Dim v = d.Value
        Select Case Part(args(0))
            Case "year" : Return CLng(v.Year)
            Case "quarter" : Return CLng((v.Month - 1) \ 3 + 1)
            Case "month" : Return CLng(v.Month)
            Case "dayofyear" : Return CLng(v.DayOfYear)
            Case "week" : Return CLng(CultureInfo.InvariantCulture.Calendar.GetWeekOfYear(v, CalendarWeekRule.FirstDay, DayOfWeek.Sunday))
            ' Sunday is always 1 here. SQL Server numbers weekdays from the day set by SET
            ' DATEFIRST, and only its default of 7 gives this numbering.
            Case "weekday" : Return CLng(v.DayOfWeek) + 1
            Case "hour" : Return CLng(v.Hour)
            Case "minute" : Return CLng(v.Minute)
            Case "second" : Return CLng(v.Second)
            Case "millisecond" : Return CLng(v.Millisecond)
            Case Else : Return CLng(v.Day)
        End Select
    End Function
End Class

''' <summary>SERVERPROPERTY: the values that the backup and restore paths read; NULL for the rest
''' (InstanceName is NULL for a default instance, as on SQL Server; the stand-in keeps no error log file).</summary>
<SQLiteFunction(Name:="SERVERPROPERTY", Arguments:=1, FuncType:=FunctionType.Scalar)>
Friend Class FnServerProperty
    Inherits SQLiteFunction
    Public Overrides Function Invoke(args As Object()) As Object
        Select Case Convert.ToString(args(0)).ToLowerInvariant()
            Case "instancedefaultbackuppath" : Return Program.BackupFolder
            Case "productversion" : Return "11.0.0.0"
            Case "edition" : Return "SQL Server stand-in on SQLite"
            Case Else : Return DBNull.Value
        End Select
    End Function
End Class
