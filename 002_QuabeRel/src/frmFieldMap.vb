''' <summary>
''' On load, this form fills ListFieldItems with a field map built from frmMainInterface's
''' ListFieldsToConvert and ListNewOutlookFields, so those lists must be filled before the form
''' opens. Each source row gives one map row: source name, target field name, a user-defined flag,
''' and a field ID taken from the source row's Tag. SaveAsCSV then writes the column headers and the
''' first three columns of each map row to a file the user picks.
''' </summary>
Public Class frmFieldMap

    Private Sub frmFieldMap_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim FieldCounter2, FieldCounter, TotalFields As Integer
        Dim CurrentItem As ListViewItem, CurrentSubItem As ListViewItem

        ' If any step fails, a message box is shown and the rows added so far stay in the list.
        On Error GoTo Err_Handler
        'Get the field's that will be converted.
        If ListFieldItems.Items.Count > 0 Then
            TotalFields = ListFieldItems.Items.Count
            ' Rows are removed from the last index down, so the indexes still to be removed stay
            ' valid.
            For FieldCounter = TotalFields To 1 Step -1
                ListFieldItems.Items.Remove(ListFieldItems.Items(FieldCounter - 1))
            Next
        End If
        For FieldCounter = 0 To frmMainInterface.ListFieldsToConvert.Items.Count - 1
            CurrentItem = frmMainInterface.ListFieldsToConvert.Items(FieldCounter)
            ' The first column is the source row's text, and the second column is its sub-item 2,
            ' which is used as the target field name.
            CurrentSubItem = ListFieldItems.Items.Add(CurrentItem.SubItems(0).Text)
            CurrentSubItem.SubItems.Add(CurrentItem.SubItems(2).Text)
            ' An empty target name means the field is not mapped, so the flag column gets dashes
            ' instead of Yes or No.
            If CurrentItem.SubItems(2).Text.Length = 0 Then
                CurrentSubItem.SubItems.Add("-")
                CurrentSubItem.SubItems.Add("-")
            Else
                'Are we mapping user defined Outlook fields and
                'does this field have a user defined Outlook 2007 field?
                For FieldCounter2 = 0 To frmMainInterface.ListNewOutlookFields.Items.Count - 1
                    ' The comparison ignores case, so "Department" matches "DEPARTMENT".
                    If UCase(frmMainInterface.ListNewOutlookFields.Items(FieldCounter2).SubItems(0).Text.ToString) = UCase(CurrentItem.SubItems(2).Text.ToString) Then
                        ' The row is marked Yes only when item 1 of the matched field's coded Tag
                        ' equals "1".
                        If Get_Item_From_Coded_String(frmMainInterface.ListNewOutlookFields.Items(FieldCounter2).Tag, 1) = "1" Then
                            CurrentSubItem.SubItems.Add("Yes")
                        Else
                            CurrentSubItem.SubItems.Add("No")
                        End If
                    End If
                Next FieldCounter2
                ' A name that is not in the list is no user defined field, so it gets a No too
                ' and the field ID stays in its own column.
                If CurrentSubItem.SubItems.Count = 2 Then CurrentSubItem.SubItems.Add("No")
            End If
            ' The last column is item 1 of the source row's coded Tag string.
            CurrentSubItem.SubItems.Add(Get_Item_From_Coded_String(CurrentItem.Tag, 1))
        Next FieldCounter
Exit_Handler:
        Exit Sub
Err_Handler:
        MsgBox("Error on generating field map. Error: " & Err.Description)
        Resume Exit_Handler
    End Sub

    Private Sub SaveAsCSV_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SaveAsCSV.Click
        Dim FieldCounter As Integer
        Dim SaveFile As New SaveFileDialog
        Dim MyWriter As System.IO.StreamWriter
        Dim CurrentLine As String
        Dim TheLine As ListViewItem

        SaveFile.DefaultExt = "csv"
        ' The dialog's result is ignored. A cancel is caught by the empty FileName check below,
        ' because this dialog is new and has no file name set.
        SaveFile.ShowDialog()
        If SaveFile.FileName.Length = 0 Then
            Exit Sub
        End If
        On Error GoTo Err_Handler
        ' The writer creates the file or overwrites an existing one.
        MyWriter = New System.IO.StreamWriter(SaveFile.FileName)
        'Save the column headers.
        CurrentLine = ""
        ' Only columns 0 to 2 are written, and the Exit For at index 2 keeps a trailing comma off
        ' the line. For example, headers A, B and C give "A,B,C".
        For FieldCounter = 0 To 2
            ' A value that contains a comma is wrapped in double quotes so it stays one CSV field.
            ' For example, Smith, J is written as "Smith, J".
            If InStr(ListFieldItems.Columns(FieldCounter).Text, ",") > 0 Then
                CurrentLine = CurrentLine & """" & ListFieldItems.Columns(FieldCounter).Text & """"
            Else
                CurrentLine = CurrentLine & ListFieldItems.Columns(FieldCounter).Text
            End If
            If FieldCounter <> 2 Then
                CurrentLine = CurrentLine & ","
            Else
                Exit For
            End If
        Next FieldCounter
        MyWriter.WriteLine(CurrentLine)
        'Save each line's item's sub-items.
        CurrentLine = ""
        For Each TheLine In ListFieldItems.Items
            For FieldCounter = 0 To 2
                If InStr(TheLine.SubItems(FieldCounter).Text, ",") > 0 Then
                    CurrentLine = CurrentLine & """" & TheLine.SubItems(FieldCounter).Text & """"
                Else
                    CurrentLine = CurrentLine & TheLine.SubItems(FieldCounter).Text
                End If
                If FieldCounter <> 2 Then
                    CurrentLine = CurrentLine & ","
                Else
                    Exit For
                End If
            Next FieldCounter
            MyWriter.WriteLine(CurrentLine)
            ' The line is reset here because it is built up by concatenation for each row.
            CurrentLine = ""
        Next
Exit_Handler:
        ' Resume Exit_Handler brings the error path here too, so the file is closed either way.
        ' The Nothing check covers a failure while opening the file.
        If MyWriter IsNot Nothing Then MyWriter.Close()
        Exit Sub
Err_Handler:
        MsgBox("Error on saving field map to file. Error: " & Err.Description)
        Resume Exit_Handler

    End Sub

End Class
