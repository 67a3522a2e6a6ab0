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
End Module
