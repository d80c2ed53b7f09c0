Option Strict Off
Option Explicit On

''' <summary>
''' 日付管理: the week and the closing month that hold a date (all dates yyyymmdd Integers).
''' </summary>
Public Class cls日付管理
    Public mint週開始 As Integer        '週の開始曜日 1=日曜 … 7=土曜 (Weekday)
    Public mint期首 As Integer
    Public mint締日 As Integer          '締日 0 または 31 以上 = 月末
    Public mintStartDate As Integer
    Public mintEndDate As Integer
    Public mintStart週日付 As Integer
    Public mintEnd週日付 As Integer
    Public mintStart月日付 As Integer
    Public mintEnd月日付 As Integer

    ''' <summary>The 7-day week holding mintStartDate, starting on weekday mint週開始.</summary>
    Public Function Fnc日付範囲取得() As Boolean
        Dim dat As Date = FncDate(mintStartDate)
        dat = dat.AddDays(-((Weekday(dat) - mint週開始 + 7) Mod 7))
        mintStart週日付 = FncInt(dat)
        mintEnd週日付 = FncInt(dat.AddDays(6))
        Return True
    End Function

    ''' <summary>The closing month holding mintStartDate: the day after the previous closing day to the closing day.</summary>
    Public Function Fnc年月範囲取得() As Boolean
        Dim dat As Date = FncDate(mintStartDate)
        Dim datEnd As Date = Fnc締日(dat)
        If dat > datEnd Then datEnd = Fnc締日(dat.AddMonths(1))
        mintEnd月日付 = FncInt(datEnd)
        mintStart月日付 = FncInt(Fnc締日(datEnd.AddDays(1 - datEnd.Day).AddMonths(-1)).AddDays(1))
        Return True
    End Function

    ''' <summary>The closing day of the month of datMonth (month end when mint締日 is 0, 31 or more, or beyond the month).</summary>
    Private Function Fnc締日(ByVal datMonth As Date) As Date
        Dim intLast As Integer = Date.DaysInMonth(datMonth.Year, datMonth.Month)
        Dim intDay As Integer = mint締日
        If intDay <= 0 OrElse intDay > intLast Then intDay = intLast
        Return New Date(datMonth.Year, datMonth.Month, intDay)
    End Function

    Private Shared Function FncDate(ByVal intDate As Integer) As Date
        Return New Date(intDate \ 10000, intDate \ 100 Mod 100, intDate Mod 100)
    End Function

    Private Shared Function FncInt(ByVal dat As Date) As Integer
        Return dat.Year * 10000 + dat.Month * 100 + dat.Day
    End Function
End Class
