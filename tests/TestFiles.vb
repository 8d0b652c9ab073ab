' The tests share AqtModule1's state, so they run one at a time.
<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Writes small test files into a fresh temporary folder.
''' </summary>
Module TestFiles
    Function NewFolder() As String
        Dim dir As String = Path.Combine(Path.GetTempPath(), Path.GetRandomFileName())
        Directory.CreateDirectory(dir)
        Return dir & Path.DirectorySeparatorChar
    End Function

    Function WriteFile(dir As String, name As String, ParamArray lines() As String) As String
        File.WriteAllLines(dir & name, lines)
        Return dir & name
    End Function

    ''' <summary>
    ''' The hand-made test of AqtModuleTests (k = 3.06E-3 cm/sec) with one excluded point.
    ''' </summary>
    Function WriteHandMadeTest(dir As String, name As String, bor As String) As String
        Return WriteFile(dir, name, """AQT002"",""調査""", """" & bor & """,10,12,5,4.5", "2,5,0,4",
                         "0,"""","""",""""", """re"",""se"",""r"",""ve""", """記事""", "0,0", "105,2100",
                         "7,6.2,0", "15,5.9,0", "35,5.6,0", "105,5.3,0", "210,5,1")
    End Function

    ''' <summary>
    ''' Closes the open message boxes, as a user would, and returns how many there were. A timer
    ''' calls it inside the modal loop of a box.
    ''' </summary>
    Function CloseMessageBoxes() As Integer
        Dim boxes = System.Windows.Forms.Application.OpenForms.OfType(Of System.Windows.Forms.Form).
            Where(Function(f) f.GetType().Name = "MessageBoxForm").ToList()
        boxes.ForEach(Sub(f) f.Close())
        Return boxes.Count
    End Function

    ''' <summary>
    ''' Answers the next file dialog with a path: a timer ticks inside the dialog's modal loop,
    ''' types the path into Mono's file-name box and presses the dialog's accept button. The print
    ''' dialog is the same kind of form, without such a box, so this presses its OK as well.
    ''' </summary>
    Sub AnswerFileDialog(path As String)
        Dim t As New System.Windows.Forms.Timer With {.Interval = 200}
        AddHandler t.Tick,
            Sub()
                For Each f As System.Windows.Forms.Form In System.Windows.Forms.Application.OpenForms
                    If f.GetType().Name = "DialogForm" Then
                        t.Stop()
                        For Each c In f.Controls.OfType(Of System.Windows.Forms.ComboBox)()
                            If c.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDown Then c.Text = path
                        Next
                        f.AcceptButton.PerformClick()
                        Exit For
                    End If
                Next
            End Sub
        t.Start()
    End Sub
End Module
