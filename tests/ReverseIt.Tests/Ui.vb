Imports System.IO
Imports System.Reflection

''' <summary>
''' Drives the program's windows as a user would: answers the modal dialogs that an action opens and
''' waits, with the messages pumped, for what the program does next.
''' </summary>
Friend Module Ui

    Friend ReadOnly Property Forms As ReverseIt.My.MyProject.MyForms
        Get
            Return ReverseIt.My.MyProject.Forms
        End Get
    End Property

    Friend ReadOnly Property Home As String
        Get
            Return Environment.GetFolderPath(Environment.SpecialFolder.MyDocuments) & "/ReverseIt"
        End Get
    End Property

    ''' <summary>
    ''' Puts the shipped WMV 9 profile where an install puts it, then shows Main. Events of the
    ''' program's workers come back to this thread, as under Application.Run.
    ''' </summary>
    Function ShowMain() As ReverseIt.Main
        Threading.SynchronizationContext.SetSynchronizationContext(New WindowsFormsSynchronizationContext())
        Directory.CreateDirectory(Home & "/Profiles")
        For Each profile As String In Directory.GetFiles(Path.Combine(TestContext.CurrentContext.TestDirectory, "Profiles"), "*.prx")
            File.Copy(profile, Path.Combine(Home, "Profiles", Path.GetFileName(profile)), True)
        Next
        Dim main As ReverseIt.Main = Forms.Main
        main.Show()
        Application.DoEvents()
        Return main
    End Function

    ''' <summary>Pumps messages until done is True; fails after the timeout.</summary>
    Sub WaitUntil(ByVal done As Func(Of Boolean), Optional ByVal seconds As Integer = 60)
        Dim limit As Date = Now.AddSeconds(seconds)
        While Not done()
            If Now > limit Then Assert.Fail("Timed out waiting")
            Application.DoEvents()
            Threading.Thread.Sleep(20)
        End While
    End Sub

    Function Field(ByVal target As Object, ByVal name As String) As Object
        Return target.GetType().BaseType.GetField(name, BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(target)
    End Function

    ''' <summary>
    ''' Runs action and waits for done (by default, for a message) while answering its dialogs: a
    ''' message box is closed and its text kept in the list returned; the file dialog given is
    ''' answered with fileName.
    ''' </summary>
    Function Answer(ByVal action As Action, Optional ByVal done As Func(Of Boolean) = Nothing, Optional ByVal dialog As FileDialog = Nothing, Optional ByVal fileName As String = Nothing) As List(Of String)
        Dim messages As New List(Of String)
        Using responder As New Timer With {.Interval = 100}
            AddHandler responder.Tick,
                Sub()
                    For Each form As Form In Application.OpenForms.Cast(Of Form).ToArray()
                        If form.Visible AndAlso form.GetType().Name = "MessageBoxForm" Then
                            messages.Add(form.GetType().GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(form))
                            form.Close()
                        End If
                    Next
                    If dialog IsNot Nothing AndAlso CType(Field(dialog, "form"), Form).Visible Then
                        CType(Field(dialog, "fileNameComboBox"), ComboBox).Text = fileName
                        CType(Field(dialog, "openSaveButton"), Button).PerformClick()
                    End If
                End Sub
            responder.Start()
            action()
            WaitUntil(If(done, Function() messages.Count > 0))
        End Using
        Return messages
    End Function
End Module
