Imports System.Reflection

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Drives Form1 as a user would: shows it, finds controls by name and clicks them. A Windows Forms
''' Timer started before the click closes the modal box the click opens.
''' </summary>
Module FormDriver

    Function StartForm() As Form
        Dim f As New CIE1931xy.Form1
        f.Show()
        Application.DoEvents()
        Return f
    End Function

    Function Ctl(Of T As Control)(f As Form, name As String) As T
        Return CType(f.Controls.Find(name, True)(0), T)
    End Function

    ''' <summary>Clicks the named button and returns the title and text of the message box it shows, or Nothing.</summary>
    Function ClickForMessage(f As Form, name As String) As String()
        Dim shown As String() = Nothing
        Dim t As New Timer With {.Interval = 100}
        AddHandler t.Tick,
            Sub()
                For Each o As Form In Application.OpenForms
                    If o.GetType().Name = "MessageBoxForm" Then
                        t.Stop()
                        shown = {o.Text, CStr(o.GetType().GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(o))}
                        o.Close()
                        Exit For
                    End If
                Next
            End Sub
        t.Start()
        Ctl(Of Button)(f, name).PerformClick()
        t.Stop()
        t.Dispose()
        Return shown
    End Function

    ''' <summary>
    ''' Runs the action, which opens the form's named file dialog, and answers the dialog with the
    ''' path and, given its index, a file type: Mono's dialog is a form of its own, so its file type and name boxes and its Open or Save button
    ''' are driven as a user would.
    ''' </summary>
    Sub AnswerFileDialog(f As Form, dialogName As String, path As String, action As Action, Optional typeIndex As Integer = -1)
        Dim flags = BindingFlags.NonPublic Or BindingFlags.Instance
        Dim dialog As FileDialog = CType(f.GetType().GetField("_" & dialogName, flags).GetValue(f), FileDialog)
        Dim t As New Timer With {.Interval = 200}
        AddHandler t.Tick,
            Sub()
                Dim dialogForm As Form = CType(GetType(FileDialog).GetField("form", flags).GetValue(dialog), Form)
                If dialogForm IsNot Nothing AndAlso dialogForm.Visible Then
                    t.Stop()
                    If typeIndex >= 0 Then CType(GetType(FileDialog).GetField("fileTypeComboBox", flags).GetValue(dialog), ComboBox).SelectedIndex = typeIndex
                    CType(GetType(FileDialog).GetField("fileNameComboBox", flags).GetValue(dialog), ComboBox).Text = path
                    CType(GetType(FileDialog).GetField("openSaveButton", flags).GetValue(dialog), Button).PerformClick()
                End If
            End Sub
        t.Start()
        action()
        t.Stop()
        t.Dispose()
    End Sub

    ''' <summary>Calls a control's protected event raiser, as a mouse click on it would.</summary>
    Sub Raise(c As Control, method As String, e As EventArgs)
        c.GetType().GetMethod(method, BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(c, {e})
    End Sub
End Module
