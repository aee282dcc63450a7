' Holds program-wide shared state in one module: a DAO engine, workspace, database and recordset,
' file paths, flags and counters that any part of the program can read or set. It also provides
' fixed-width formatters that right-align numbers in space-padded fields, following the
' Fortran-style formats named in their comments. Every formatter uses the module-level X as
' scratch, so each call overwrites whatever X held before.
Imports System.Drawing.Printing


Module GlobalVariables


    ''' <summary>
    ''' One DAO engine instance is created with the module; the workspace, database and recordset
    ''' fields below stay Nothing until other code assigns them.
    ''' </summary>
    Friend DAODBEngine_definst As New DAO.DBEngine
    Public MyWorkspace As DAO.Workspace
    Public MyDatabaseWf As DAO.Database
    Public MissErr As String
    Public MyApTitle As String = "Message"
    Public DlyTbl As DAO.Recordset
    Public WeatherFile As Boolean
    Public CManFile As Boolean
    Public exist As Boolean
    Public CharB As String
    Public WFFile As String
    Public CMPath, WMDBPath, EPICPath As String
    Public BailOut, FoundMdb As Boolean
    Public X, Y, Q, Qg, Qt As Integer
    Public Exists As Boolean
    Public DlyFile1, Buffer As String
    ''' <summary>
    ''' Declared with upper bound 0, so it holds exactly one element until resized.
    ''' </summary>
    Public Cv(0) As Object
    Public CvSw As Integer
    Public GoodDate, LeapY As Boolean
    Public index2 As Integer
    Public importfilename As String
    Public Exportfilename As String
    ''' <summary>
    ''' Upper bounds 12 and 4 give indexes 0 to 12 by 0 to 4, which is 65 cells.
    ''' </summary>
    Public MonthArray12(12, 4) As Object
    '%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%
    'Fortran format functions
    '
    '%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%
    Public WFHPath As String
    '************************** Format '6X, 0:' blank 6 spaces, integer (pad with blanks after decimal place)
    Public Frontdoor As Integer

    Public Function f6x_0(ByRef number As Integer) As String
        ' Zero decimals with TriState.False turns off digit grouping, so 123456 gives "123456",
        ' not "123,456".
        f6x_0 = FormatNumber(number, 0, , , TriState.False)
        X = Len(f6x_0)
        ' Shorter text is left-padded to six characters, so 42 becomes four spaces then "42"; text
        ' longer than six is returned uncut.
        If X < 6 Then
            X = 6 - X
            For I As Integer = 1 To X
                f6x_0 = " " + f6x_0
            Next
        End If
        Return f6x_0
    End Function

    '   ************************* Format 4X, 0: blank 4 spaces, integer
    '   ************************* pad with blank after decimal place.

    Public Function f4x_0(ByRef number As Integer) As String
        f4x_0 = FormatNumber(number, 0, , , TriState.False)
        X = Len(f4x_0)
        If X < 4 Then
            X = 4 - X
            For I As Integer = 1 To X
                f4x_0 = " " + f4x_0
            Next
        End If
        ' X still holds the raw length only when no padding happened, so this cuts results of five
        ' or more characters to their first four, so 12345 gives "1234".
        If X > 4 Then
            f4x_0 = Left(f4x_0, 4)
        End If

        Return f4x_0

    End Function
    '   ******************************* Format 6,1 '  0.1
    '   ***********************************************

    Public Function f6_1(ByRef number As Double) As String
        ' One decimal place with no grouping: 3.14159 gives "3.1", which is padded to "   3.1".
        f6_1 = FormatNumber(number, 1, , , TriState.False)
        X = Len(f6_1)
        If X < 6 Then
            X = 6 - X
            For I As Integer = 1 To X
                f6_1 = " " + f6_1
            Next
        End If
        ' Only unpadded text longer than six is cut, keeping the leftmost six characters, so
        ' 12345.6 becomes "12345.".
        If X > 6 Then
            f6_1 = Left(f6_1, 6)
        End If

        Return f6_1

    End Function
    '      ******************************* Format  6,2 '  0.12
    '      ************************************************

    Public Function f6_2(ByRef number As Double) As String
        f6_2 = FormatNumber(number, 2, , , TriState.False)
        X = Len(f6_2)
        If X < 6 Then
            X = 6 - X
            For I As Integer = 1 To X
                f6_2 = " " + f6_2
            Next
        End If
        If X > 6 Then
            f6_2 = Left(f6_2, 6)
        End If


        Return f6_2

    End Function
    '      ************************** Format 6,3 '  0.123
    '      ************************************************

    Public Function f6_3(ByRef number As Double) As String
        ' With three decimals, 1.5 gives "1.500", which is padded with one leading space to fill
        ' six.
        f6_3 = FormatNumber(number, 3, , , TriState.False)
        X = Len(f6_3)
        If X < 6 Then
            X = 6 - X
            For I As Integer = 1 To X
                f6_3 = " " + f6_3
            Next
        End If
        If X > 6 Then
            f6_3 = Left(f6_3, 6)
        End If

        Return f6_3
    End Function
End Module
