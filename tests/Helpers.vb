''' <summary>
''' Drives the program's forms as their controls do, unshown, and answers the message boxes they
''' show.
''' </summary>
Module Helpers
    ''' <summary>Calls a form's private event handler, as its control's event would.</summary>
    Sub Raise(ByVal oForm As Object, ByVal sHandler As String, Optional ByVal e As EventArgs = Nothing)
        oForm.GetType().GetMethod(sHandler, BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(oForm, New Object() {Nothing, If(e, EventArgs.Empty)})
    End Sub

    ''' <summary>
    ''' Runs a call, answering each message box it shows, choosing the first workbook in the
    ''' workbook list and saving as sSaveAs in the save dialog; returns the message boxes' texts.
    ''' </summary>
    Function Answering(ByVal eAnswer As DialogResult, ByVal oCall As Action, Optional ByVal sSaveAs As String = Nothing) As List(Of String)
        Dim sTexts As New List(Of String)
        Dim oTimer As New Timer With {.Interval = 100}
        AddHandler oTimer.Tick, Sub()
                                    For Each oBox As Form In Application.OpenForms.Cast(Of Form).Where(Function(f) f.GetType().Name = "MessageBoxForm").ToList()
                                        sTexts.Add(CStr(oBox.GetType().GetField("msgbox_text", BindingFlags.Instance Or BindingFlags.NonPublic).GetValue(oBox)))
                                        oBox.DialogResult = eAnswer
                                    Next
                                    For Each oList As FormFoundExelFiles In Application.OpenForms.OfType(Of FormFoundExelFiles).ToList()
                                        oList.ListBox1.SelectedIndex = 0
                                    Next
                                    For Each oForm As Form In Application.OpenForms.Cast(Of Form).Where(Function(f) f.GetType().Name = "DialogForm").ToList()
                                        Dim oDialog As Object = oForm.GetType().GetField("owner", BindingFlags.Instance Or BindingFlags.NonPublic).GetValue(oForm)
                                        CType(GetType(FileDialog).GetField("fileNameComboBox", BindingFlags.Instance Or BindingFlags.NonPublic).GetValue(oDialog), ComboBox).Text = sSaveAs
                                        CType(GetType(FileDialog).GetField("openSaveButton", BindingFlags.Instance Or BindingFlags.NonPublic).GetValue(oDialog), Button).PerformClick()
                                    Next
                                End Sub
        oTimer.Start()
        Try
            oCall()
        Finally
            oTimer.Dispose()
        End Try
        Return sTexts
    End Function

    ''' <summary>A new empty folder with the given files, each holding its text.</summary>
    Function NewFolder(ByVal ParamArray sFiles As String()) As String
        Dim sFolder As String = Directory.CreateDirectory(Path.Combine(Path.GetTempPath(), Path.GetRandomFileName())).FullName
        For i As Integer = 0 To sFiles.Length - 1 Step 2
            Directory.CreateDirectory(Path.GetDirectoryName(Path.Combine(sFolder, sFiles(i))))
            File.WriteAllText(Path.Combine(sFolder, sFiles(i)), sFiles(i + 1))
        Next
        Return sFolder
    End Function

    ''' <summary>The grid's rows as "File Name|Size (KB)".</summary>
    Function Listed(ByVal f As Form1) As List(Of String)
        Return f.DataGridView1.Rows.Cast(Of DataGridViewRow).Select(Function(r) CStr(r.Cells("File Name").Value) & "|" & CStr(r.Cells("Size (KB)").Value)).ToList()
    End Function

    ''' <summary>Forgets the trial's first day, click count and extension.</summary>
    Sub ResetTrial()
        Try
            DeleteSetting(t.NumeSetari)
        Catch
        End Try
    End Sub
End Module
