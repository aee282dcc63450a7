''' <summary>
''' Holds the program's shared state as public module fields that any code in the project can read
''' and write: a DAO engine, workspace, databases and recordsets, file and database paths, counters,
''' flags and object arrays. It also holds a family of number-to-text helpers for fixed-width
''' output. Each helper returns a preset literal for an exact zero. Otherwise it rounds with
''' Math.Round to a set number of decimals, turns the value into text with ToString and pads spaces
''' on the left up to a minimum width. A helper that pads writes its pad count into the shared BB
''' field, so code that reads BB after a formatting call may find it changed.
''' </summary>
Module Globle
    Public AddDate As Boolean, GoodDate As Boolean, LeapY As Boolean
    ''' <summary>
    ''' The engine is created once, when the module's fields are first initialized, and code that
    ''' uses this field shares that one DBEngine instance.
    ''' </summary>
    Friend DAODBEngine_definst As dao.DBEngine = New dao.DBEngine
    Public Myworkspace As dao.Workspace
    Public DatabaseOut As dao.Database
    Public MyDatabase As dao.Database
    Public MyDatabaseWF As dao.Database
    Public MyTable As dao.Recordset
    Public MyTempMoTbl As dao.Recordset
    Public WSTable As dao.Recordset
    Public AddressTbl As dao.Recordset
    Public DlyTbl As dao.Recordset
    Public DlyAveTbl As dao.Recordset
    Public Addresio As dao.Recordset
    Public WSListTbl As dao.Recordset
    Public WSDataTbl As dao.Recordset
    Public dbsDB As dao.Database
    Public strOpenPwd As String
    ''' <summary>
    ''' It is declared without an As clause, so the field's type is Object. It holds the folder of
    ''' the running executable, read once when the module initializes.
    ''' </summary>
    Public WFHPath = My.Application.Info.DirectoryPath
    Public WPath As String
    Public X As Long
    Public Y As Long
    Public Q As Long
    Public U As Long
    Public Z As Integer
    Public RecNum As Integer
    Public CvSw As Integer
    Public BackOut As Integer
    Public buffer As String
    Public RowNum As Integer
    ''' <summary>
    ''' Each array starts with one element per dimension. It must be ReDim'd before it can hold
    ''' more, and ReDim without Preserve clears it.
    ''' </summary>
    Public DelArray(0, 0) As Object
    Public WSArray(0, 0) As Object
    Public WSArray2(0) As Object
    Public Cv(0, 0) As Object
    Public MonthArray12(0, 0) As Object
    Public Addyear As Integer
    Public AddMO As Integer
    Public AddDay As Integer
    Public BB As Integer
    Public tempX As Integer
    Public RainX As Integer
    Public DataX As Integer
    Public FYear As Integer
    Public LYear As Integer
    Public LDay As Integer
    Public Numyear As Integer
    Public DlyName As String
    Public Dayj As String
    Public Units As String
    Public StartingAddress As String
    Public txtfile As System.IO.StreamWriter
    Public AdobeName As String
    Public DlyString As String
    Public TitleString As String
    Public importfilename As String
    Public importfilename2 As String
    Public Exportfilename As String
    Public Wyofilename As String
    Public MDBPath As String
    Public MDBPath2 As String
    Public DLYPath As String
    Public MDBName As String
    Public XDBPath As String
    Public CharX As String
    Public CelEDIT As Boolean
    Public EDITNUM As Double
    Public NewWFName As String
    Public LatX As Double
    Public LongX As Double
    Public ElevX As Double
    Public WindSX As String
    Public NewWSX As String
    Public CountyX As String
    Public SITENAME As String
    Public StateX As String
    Public FipsX As String
    Public TpWSX As String
    Public DlyFile1 As String
    ''' <summary>
    ''' These four flags start False explicitly. Exists below has no initializer, but a Boolean
    ''' field defaults to False as well.
    ''' </summary>
    Public IsDel As Boolean = False
    Public MyLoad As Boolean = False
    Public CManFile As Boolean = False
    Public TwoYRGood As Boolean = False
    Public Exists As Boolean
    ''' <summary>
    ''' One Process object is created with the module and shared by every use of programX, so its
    ''' StartInfo stays on that object between uses.
    ''' </summary>
    Public programX As New System.Diagnostics.Process


    ''' <summary>
    ''' Rounds to 1 decimal and pads on the left to 6 characters. The width is only a minimum:
    ''' longer text such as -12345.6 comes back as is and is never cut. Every fN_M helper below
    ''' follows the same pattern.
    ''' </summary>
    Public Function f6_1(ByVal number As Double) As String
        ' Only an exact zero takes the fixed literal. A value that rounds to zero, such as 0.04,
        ' goes on to be padded and gives "     0", not "   0.0".
        If number = 0 Then
            f6_1 = "   0.0"
            Exit Function
        End If
        ' Midpoints round to even here too: 0.25 becomes 0.2, while 0.75 becomes 0.8.
        number = Math.Round(number, 1)
        ' The text comes from Double.ToString in the current culture, so the decimal separator
        ' follows the system locale. Trailing zeros are dropped.
        f6_1 = Format(number.ToString, "")
        ' Worked case: 12.34 rounds to 12.3, and its text "12.3" has length 4, so BB is 2 and the
        ' loop adds two spaces to give "  12.3". Likewise -7.5 gives the 4-character "-7.5",
        ' padded to "  -7.5".
        Dim nbr As Integer = Len(f6_1)
        If nbr < 6 Then
            ' BB is the shared module field, so each call here overwrites it with the pad count of
            ' that call.
            BB = 6 - nbr
            For index = 1 To BB
                f6_1 = " " & f6_1
            Next
        End If
    End Function

    Public Function f10_5(ByVal number As Double) As String
        '1234567890
        'W        5
        If number = 0 Then
            ' Non-zero values keep only the digits ToString gives: 1.5 becomes "       1.5",
            ' unlike the zero literal.
            f10_5 = "   0.00000"
            Exit Function
        End If
        ' 3.14159265 rounds to 3.14159, whose 7 characters get 3 spaces of padding to reach 10.
        number = Math.Round(number, 5)
        f10_5 = Format(number.ToString, "")
        Dim nbr As Integer = Len(f10_5)
        If nbr < 10 Then
            BB = 10 - nbr
            For index = 1 To BB
                f10_5 = " " & f10_5
            Next
        End If
    End Function

    Public Function f6_0(ByVal number As Double) As String
        If number = 0 Then
            f6_0 = "     0"
            Exit Function
        End If
        ' Math.Round without a mode rounds midpoints to the even number, so 2.5 gives "     2" and
        ' 3.5 gives "     4".
        number = Math.Round(number)
        ' 1234.6 rounds to 1235, and the text "1235" of length 4 is padded with 2 spaces to "
        ' 1235".
        f6_0 = Format(number.ToString, "")
        Dim nbr As Integer = Len(f6_0)
        If nbr < 6 Then
            BB = 6 - nbr
            For index = 1 To BB
                f6_0 = " " & f6_0
            Next
        End If
    End Function
    Public Function f6x_0(ByVal number As Integer) As String
        If number = 0 Then
            f6x_0 = "     0"
            Exit Function
        End If
        ' The argument is already a whole number, so this round leaves it unchanged. -12345 gives
        ' "-12345", exactly 6 characters, with no padding.
        number = Math.Round(number)
        f6x_0 = Format(number.ToString, "")
        Dim nbr As Integer = Len(f6x_0)
        If nbr < 6 Then
            BB = 6 - nbr
            For index = 1 To BB
                f6x_0 = " " & f6x_0
            Next
        End If
    End Function
    Public Function f4x_0(ByVal number As Integer) As String
        If number = 0 Then
            f4x_0 = "   0"
            Exit Function
        End If
        ' 12345 is 5 characters, more than the width of 4, so it comes back as "12345" with
        ' nothing added, while 7 becomes "   7".
        number = Math.Round(number)
        f4x_0 = Format(number.ToString, "")
        Dim nbr As Integer = Len(f4x_0)
        If nbr < 4 Then
            BB = 4 - nbr
            For index = 1 To BB
                f4x_0 = " " & f4x_0
            Next
        End If
    End Function

    Public Function f6_2(ByVal number As Double) As String
        ' Zero shows both decimals, but other values drop trailing zeros: 2.5 gives "   2.5", not
        ' "  2.50".
        If number = 0 Then
            f6_2 = "  0.00"
            Exit Function
        End If
        ' 3.14159 rounds to 3.14, 4 characters, padded to "  3.14". 123.456 becomes 123.46, 6
        ' characters, returned unpadded.
        number = Math.Round(number, 2)
        f6_2 = Format(number.ToString, "")
        Dim nbr As Integer = Len(f6_2)
        If nbr < 6 Then
            BB = 6 - nbr
            For index = 1 To BB
                f6_2 = " " & f6_2
            Next
        End If
    End Function

    Public Function f6_3(ByVal number As Double) As String
        If number = 0 Then
            f6_3 = " 0.000"
            Exit Function
        End If
        ' 12.3456 rounds to 12.346, which already fills 6 characters. A value with three whole
        ' digits, such as 123.4567, gives the 7-character "123.457".
        number = Math.Round(number, 3)
        f6_3 = Format(number.ToString, "")
        Dim nbr As Integer = Len(f6_3)
        If nbr < 6 Then
            BB = 6 - nbr
            For index = 1 To BB
                f6_3 = " " & f6_3
            Next
        End If
    End Function
    Public Function f4_2(ByVal number As Double) As String
        If number = 0 Then
            ' Unlike the other zero literals this one has no leading space, because "0.00" already
            ' fills the 4 characters.
            f4_2 = "0.00"
            Exit Function
        End If
        ' 0.125 rounds to even at 0.12, which fills all 4 characters. 1.5 gives "1.5" and one
        ' space of padding, and a value such as 12.34 gives 5 characters, over the width.
        number = Math.Round(number, 2)
        f4_2 = Format(number.ToString, "")
        Dim nbr As Integer = Len(f4_2)
        If nbr < 4 Then
            BB = 4 - nbr
            For index = 1 To BB
                f4_2 = " " & f4_2
            Next
        End If
    End Function

    Public Function f8_0(ByVal number As Double) As String
        If number = 0 Then
            f8_0 = "       0"
            Exit Function
        End If
        ' 1234567.8 rounds to 1234568, 7 characters, padded by one space to reach 8.
        number = Math.Round(number)
        f8_0 = Format(number.ToString, "")
        Dim nbr As Integer = Len(f8_0)
        If nbr < 8 Then
            BB = 8 - nbr
            For index = 1 To BB
                f8_0 = " " & f8_0
            Next
        End If
    End Function

    Public Function F8_1(ByVal number As Double) As String
        If number = 0 Then
            F8_1 = "     0.0"
            Exit Function
        End If
        ' 1234.56 rounds to 1234.6, 6 characters, so two spaces give "  1234.6".
        number = Math.Round(number, 1)
        F8_1 = Format(number.ToString, "")
        Dim nbr As Integer = Len(F8_1)
        If nbr < 8 Then
            BB = 8 - nbr
            For index = 1 To BB
                F8_1 = " " & F8_1
            Next
        End If
    End Function
    Public Function F7_1(ByVal number As Double) As String
        If number = 0 Then
            F7_1 = "    0.0"
            Exit Function
        End If
        ' -123.46 rounds to -123.5, 6 characters, padded to " -123.5".
        number = Math.Round(number, 1)
        F7_1 = Format(number.ToString, "")
        Dim nbr As Integer = Len(F7_1)
        If nbr < 7 Then
            BB = 7 - nbr
            For index = 1 To BB
                F7_1 = " " & F7_1
            Next
        End If
    End Function
    ''' <summary>
    ''' Six decimals leave no room at width 8 for a sign or a second whole digit. 1.234567 fills it
    ''' exactly, and -1.234567 comes back as 9 characters. Tiny values print in exponent form:
    ''' 0.000001 gives "   1E-06".
    ''' </summary>
    Public Function F8_6(ByVal number As Double) As String
        If number = 0 Then
            ' The zero literal is a full 8 characters with no leading space, the same width
            ' 0.1234567 reaches after rounding to 0.123457.
            F8_6 = "0.000000"
            Exit Function
        End If
        number = Math.Round(number, 6)
        F8_6 = Format(number.ToString, "")
            Dim nbr As Integer = Len(F8_6)
            If nbr < 8 Then
                BB = 8 - nbr
                For index = 1 To BB
                    F8_6 = " " & F8_6
                Next
            End If
    End Function

    Public Function f10_3(ByVal number As Double) As String
        If number = 0 Then
            f10_3 = "     0.000"
            Exit Function
        End If
        ' 1234.5678 rounds to 1234.568, 8 characters, so two spaces bring it to 10.
        number = Math.Round(number, 3)
        f10_3 = Format(number.ToString, "")
        Dim nbr As Integer = Len(f10_3)
        If nbr < 10 Then
            BB = 10 - nbr
            For index = 1 To BB
                f10_3 = " " & f10_3
            Next
        End If
    End Function

    Public Function f10_2(ByVal number As Double) As String
        If number = 0 Then
            f10_2 = "      0.00"
            Exit Function
        End If
        ' -98765.4321 rounds to -98765.43, 9 characters including the sign, so one space is added.
        number = Math.Round(number, 2)
        f10_2 = Format(number.ToString, "")
        Dim nbr As Integer = Len(f10_2)
        If nbr < 10 Then
            BB = 10 - nbr
            For index = 1 To BB
                f10_2 = " " & f10_2
            Next
        End If
    End Function

    Public Function f10_1(ByVal number As Double) As String
        If number = 0 Then
            f10_1 = "       0.0"
            Exit Function
        End If
        ' 42.06 rounds to 42.1, 4 characters, which takes 6 spaces of padding.
        number = Math.Round(number, 1)
        f10_1 = Format(number.ToString, "")
        Dim nbr As Integer = Len(f10_1)
        If nbr < 10 Then
            BB = 10 - nbr
            For index = 1 To BB
                f10_1 = " " & f10_1
            Next
        End If
    End Function

    Public Function f8_2(ByVal number As Double) As String
        If number = 0 Then
            f8_2 = "    0.00"
            Exit Function
        End If
        ' 1.999 rounds to 2, and ToString gives just "2", so the result is "       2" and not the
        ' "2.00" form of the zero literal.
        number = Math.Round(number, 2)
        f8_2 = Format(number.ToString, "")
        Dim nbr As Integer = Len(f8_2)
        If nbr < 8 Then
            BB = 8 - nbr
            For index = 1 To BB
                f8_2 = " " & f8_2
            Next
        End If
    End Function

    Public Function f8_3(ByVal number As Double) As String
        If number = 0 Then
            f8_3 = "   0.000"
            Exit Function
        End If
        ' 0.0004 rounds to 0 but is not the exact-zero case, so the result is "       0" rather
        ' than the literal "   0.000".
        number = Math.Round(number, 3)
        f8_3 = Format(number.ToString, "")
        Dim nbr As Integer = Len(f8_3)
        If nbr < 8 Then
            BB = 8 - nbr
            For index = 1 To BB
                f8_3 = " " & f8_3
            Next
        End If
    End Function

    Public Function f8_4(ByVal number As Double) As String
        If number = 0 Then
            f8_4 = "  0.0000"
            Exit Function
        End If
        ' 12.34567 rounds to 12.3457, 7 characters, padded by one space.
        number = Math.Round(number, 4)
        f8_4 = Format(number.ToString, "")
        Dim nbr As Integer = Len(f8_4)
        If nbr < 8 Then
            BB = 8 - nbr
            For index = 1 To BB
                f8_4 = " " & f8_4
            Next
        End If
    End Function

    Public Function f8_5(ByVal number As Double) As String
        If number = 0 Then
            f8_5 = " 0.00000"
            Exit Function
        End If
        ' 1.000004 rounds to 1, and its text "1" is padded to "       1" with no decimals shown.
        number = Math.Round(number, 5)
        f8_5 = Format(number.ToString, "")
        Dim nbr As Integer = Len(f8_5)
        If nbr < 8 Then
            BB = 8 - nbr
            For index = 1 To BB
                f8_5 = " " & f8_5
            Next
        End If
    End Function

    ''' <summary>
    ''' There is no zero branch here, so 0 is padded to "   0", the same text f4x_0 returns.
    ''' </summary>
    Public Function myi4(ByVal number As Integer) As String
        ' Rounding a whole number leaves it unchanged.
        number = Math.Round(number)
        myi4 = Format(number.ToString, "")
        Dim nbr As Integer = Len(myi4)
        ' -5 gives "-5", 2 characters, padded to "  -5". A 5-digit value comes back at full
        ' length.
        If nbr < 4 Then
            BB = 4 - nbr
            For index = 1 To BB
                myi4 = " " & myi4
            Next
        End If
    End Function

End Module
