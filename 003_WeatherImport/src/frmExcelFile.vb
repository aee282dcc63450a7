' Collects three choices through pairs of option buttons, each setting a shared flag (tempX,
' RainX, DataX) that the continue button checks before doing any work. After optional unit
' conversion by Changetemp and ChangeRain, one path writes the dly_temp recordset to a newly
' chosen .Dly file. The other path merges a fixed-width .Dly file into dly_temp by date and then
' passes that same file name to Writeflatfile. Both paths rely on shared state (MyDatabase,
' DlyTbl, Exportfilename, importfilename, buffer) that lives outside the form.
Option Explicit On

Imports System.IO

Public Class frmExcelFile

    ''' <summary>
    ''' Resetting the flags to 0 means "not chosen", so cmdCont refuses to continue until each group
    ''' has been clicked while this form is open.
    ''' </summary>
    Private Sub frmExcelFile_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load
        CenterToScreen()
        tempX = 0
        RainX = 0
        DataX = 0
    End Sub

    Private Sub cmdCont_Click(sender As System.Object, e As System.EventArgs) Handles cmdCont.Click
        ' A runtime error anywhere in the routine jumps to Err_Handler, which reports the failure
        ' and leaves this form open.
        On Error GoTo Err_Handler
        If tempX = 0 Then
            MsgBox(" A Temperature Units must be selected !")
            Exit Sub
        End If

        If RainX = 0 Then
            MsgBox(" A Rain Fall Units must be selected !")
            Exit Sub
        End If

        If DataX = 0 Then
            MsgBox(" A Save Data type must be selected !")
            Exit Sub
        End If

        ' A flag of 1 comes from the first button of its pair and 2 from the second; only 1
        ' triggers a conversion, so choosing 2 keeps the stored units.
        If tempX = 1 Then
            Changetemp()
        End If

        If RainX = 1 Then
            ChangeRain()
        End If
        'Begin Flat File Convert
        Dim mySaveFileDialog = New SaveFileDialog()
        Dim myStream As Stream = Nothing
        If DataX = 1 Then
            DlyTbl = MyDatabase.OpenRecordset("dly_temp")

            mySaveFileDialog.Filter = "Dly files (*.Dly)|*.Dly"
            mySaveFileDialog.FilterIndex = 2
            mySaveFileDialog.RestoreDirectory = True

            ' If the dialog is cancelled, nothing is written and control goes to Err_Handler.
            If (mySaveFileDialog.ShowDialog() = System.Windows.Forms.DialogResult.OK) Then
                ' OpenFile creates or truncates the chosen file, and closing it at once frees the
                ' path so Writeflatfile can use it through Exportfilename.
                myStream = mySaveFileDialog.OpenFile()
                If (myStream IsNot Nothing) Then
                    Exportfilename = mySaveFileDialog.FileName
                    myStream.Close()
                End If
            Else
                GoTo Err_Handler
            End If

            Writeflatfile()

        Else
            ' Clearing the previous name and folder stops an earlier selection from carrying into
            ' this one.
            importfilename = ""
            OpenFileDialog1.FileName = ""
            OpenFileDialog1.InitialDirectory = ""
            OpenFileDialog1.Title = "Open Dly File you want your .txt Saved to."
            OpenFileDialog1.Filter = "Dly files (*.Dly)|*.Dly"
            OpenFileDialog1.ShowDialog()
            importfilename = OpenFileDialog1.FileName


            DlyTbl = MyDatabase.OpenRecordset("dly_temp")
            Dim myfile As StreamReader = File.OpenText(importfilename)
            Dim taccess As DAO.Recordset = DlyTbl

            ' Peek returns -1 only at end of stream, so each line is processed once.
            Do While myfile.Peek <> -1

                buffer = myfile.ReadLine()
                ' The "date" index must be current before Seek, which matches on year, month and
                ' day taken from fixed columns.
                taccess.Index = "date"
                ' The layout is fixed-width: year in columns 1-6, month in 7-10, day in 11-14,
                ' then six-character fields from 15 for SRAD, tMax, tMin, precip, RHUM, wind and
                ' CO2 at 51. For example, "  2001   3  15" gives 2001, 3 and 15.
                taccess.Seek("=", Val(Mid(buffer, 1, 6)), Val(Mid(buffer, 7, 4)), Val(Mid(buffer, 11, 4)))


                ' A new row is added when no row has this date, and an existing one is edited
                ' otherwise, so re-importing a date overwrites it instead of duplicating it.
                If taccess.NoMatch Then
                    taccess.AddNew()
                    taccess.Fields("year").Value = CInt(Mid(buffer, 1, 6))
                    taccess.Fields("Month").Value = CInt(Mid(buffer, 7, 4))
                    taccess.Fields("Day").Value = CInt(Mid(buffer, 11, 4))
                    'check for non numeric data
                    If Not IsNumeric(Mid(buffer, 15, 6)) Then
                        taccess.Fields("SRAD").Value = 0
                    Else
                        taccess.Fields("SRAD").Value = Val(Trim(Mid(buffer, 15, 6)))
                    End If

                    If Not IsNumeric(Mid(buffer, 21, 6)) Then
                        taccess.Fields("tMax").Value = 999
                    Else
                        taccess.Fields("tMax").Value = Val(Trim(Mid(buffer, 21, 6)))
                    End If
                    If Not IsNumeric(Mid(buffer, 27, 6)) Then
                        taccess.Fields("tMin").Value = 999
                    Else
                        taccess.Fields("tMin").Value = Val(Trim(Mid(buffer, 27, 6)))
                    End If
                    If Not IsNumeric(Mid(buffer, 33, 6)) Then
                        taccess.Fields("precip").Value = 999
                    Else
                        taccess.Fields("precip").Value = Val(Trim(Mid(buffer, 33, 6)))
                    End If
                    ' RHUM and wind are not checked with IsNumeric, but Val yields 0 for text that
                    ' starts non-numeric, so "  abc " stores 0.
                    taccess.Fields("RHUM").Value = Val(Trim(Mid(buffer, 39, 6)))

                    'Add some extra values to dataset
                    taccess.Fields("wind").Value = Val(Trim(Mid(buffer, 45, 6)))
                    ' Only lines longer than 51 characters get a CO2 value from column 51 onward;
                    ' shorter lines store 0.
                    If Len(buffer) > 51 Then
                        taccess.Fields("CO2").Value = Val(Trim(Mid(buffer, 51, 6)))
                    Else
                        taccess.Fields("CO2").Value = 0
                    End If
                    'finish updateing
                    taccess.Update()

                Else

                    ' This branch repeats the column mapping of the AddNew branch, so any change
                    ' to the layout has to be made in both places.
                    taccess.Edit()
                    taccess.Fields("year").Value = CInt(Mid(buffer, 1, 6))
                    taccess.Fields("Month").Value = CInt(Mid(buffer, 7, 4))
                    taccess.Fields("Day").Value = CInt(Mid(buffer, 11, 4))
                    'check for non numeric data
                    If Not IsNumeric(Mid(buffer, 15, 6)) Then
                        taccess.Fields("SRAD").Value = 0
                    Else
                        taccess.Fields("SRAD").Value = Val(Trim(Mid(buffer, 15, 6)))
                    End If

                    If Not IsNumeric(Mid(buffer, 21, 6)) Then
                        taccess.Fields("tMax").Value = 999
                    Else
                        taccess.Fields("tMax").Value = Val(Trim(Mid(buffer, 21, 6)))
                    End If
                    If Not IsNumeric(Mid(buffer, 27, 6)) Then
                        taccess.Fields("tMin").Value = 999
                    Else
                        taccess.Fields("tMin").Value = Val(Trim(Mid(buffer, 27, 6)))
                    End If
                    If Not IsNumeric(Mid(buffer, 33, 6)) Then
                        taccess.Fields("precip").Value = 999
                    Else
                        taccess.Fields("precip").Value = Val(Trim(Mid(buffer, 33, 6)))
                    End If
                    taccess.Fields("RHUM").Value = Val(Trim(Mid(buffer, 39, 6)))

                    'Add some extra values to dataset
                    taccess.Fields("wind").Value = Val(Trim(Mid(buffer, 45, 6)))
                    If Len(buffer) > 51 Then
                        taccess.Fields("CO2").Value = Val(Trim(Mid(buffer, 51, 6)))
                    Else
                        taccess.Fields("CO2").Value = 0
                    End If
                    'finish updateing
                    taccess.Update()

                End If


            Loop
            ' The reader and recordset are closed before Exportfilename is pointed at the imported
            ' path and Writeflatfile runs.
            myfile.Close()
            taccess.Close()
            taccess = Nothing
            Exportfilename = importfilename
            Writeflatfile()


        End If
        'write out message and save datafram
        MsgBox(" The Excal Tab Delimited .txt has been converted and saved", MsgBoxStyle.Information)
        ' The success path closes frmEdit1 and this form and shows fMain, and Exit Sub keeps it
        ' from falling into Err_Handler.
        frmEdit1.Close()
        Me.Close()
        fMain.Show()
        Exit Sub

Err_Handler:
        MsgBox("The import Excal operation has been Error out It did not complete the operation", MsgBoxStyle.Information, "Message from:  Addexcelfilter")
        ' Clearing Err resets the error state, and since the form is not closed the user can
        ' change choices and try again.
        Err.Clear()
    End Sub

    Private Sub optTemp0_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles optTemp0.CheckedChanged

    End Sub

    ''' <summary>
    ''' Each pair acts as an exclusive choice by unchecking its partner; a click that leaves the
    ''' button unchecked keeps the previous flag.
    ''' </summary>
    Private Sub optTemp0_Click(sender As System.Object, e As System.EventArgs) Handles optTemp0.Click
        If optTemp0.Checked Then
            optTemp1.Checked = False
            tempX = 1
        End If
    End Sub

    Private Sub optTemp1_Click(sender As System.Object, e As System.EventArgs) Handles optTemp1.Click
        If optTemp1.Checked Then
            optTemp0.Checked = False
            tempX = 2
        End If
    End Sub

    Private Sub optRain0_Click(sender As System.Object, e As System.EventArgs) Handles optRain0.Click
        If optRain0.Checked Then
            optRain1.Checked = False
            RainX = 1
        End If
    End Sub

    Private Sub optRain1_Click(sender As System.Object, e As System.EventArgs) Handles optRain1.Click
        If optRain1.Checked Then
            optRain0.Checked = False
            RainX = 2
        End If
    End Sub

    Private Sub optSave0_Click(sender As System.Object, e As System.EventArgs) Handles optSave0.Click
        If optSave0.Checked Then
            optSave1.Checked = False
            DataX = 1
        End If
    End Sub

    Private Sub optSave1_Click(sender As System.Object, e As System.EventArgs) Handles optSave1.Click
        If optSave1.Checked Then
            optSave0.Checked = False
            DataX = 2
        End If
    End Sub

    ''' <summary>
    ''' Going back skips every conversion and write, and the flags are reset to 0 when the form next
    ''' loads.
    ''' </summary>
    Private Sub cmdBack_Click(sender As System.Object, e As System.EventArgs) Handles cmdBack.Click
        fMain.Show()
        Me.Close()
    End Sub
End Class
