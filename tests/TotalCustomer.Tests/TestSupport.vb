Imports ExampleHost
Imports Intuit.RSG.AddonContracts
Imports Xunit

' The settings file sits at one fixed path, so the tests run one after another.
<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>The example host's service over a fresh copy of its store; messages are kept, not shown.</summary>
Public Class QuietService
    Inherits PosService
    Public ReadOnly Messages As New List(Of String)

    Public Sub New()
        MyBase.New(PosStore.Load(IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "store.xml")))
    End Sub

    Public Overrides Sub ShowMessage(message As String)
        Messages.Add(message)
    End Sub
End Class

Friend Module TestSupport

    ''' <summary>The add-on composed by the example host over this service.</summary>
    Function NewHost(ByVal service As PosService) As AddonHost
        Return New AddonHost(service, GetType(TotalCustomer_SideSettingsButton).Assembly.Location)
    End Function

    ''' <summary>
    ''' Begins behind the licence check (the licensing stand-in always refuses): the globals the
    ''' jobs read are set here, then the host creates the scan handlers and add-ons.
    ''' </summary>
    Function HostBehindLicence(ByVal service As PosService) As AddonHost
        LicenceIsValid = True
        IsEnabled = True
        g_idcard = Nothing
        g_cardstring = String.Empty
        Dim host As AddonHost = NewHost(service)
        host.LoadScanHandlers()
        host.LoadAddons()
        Return host
    End Function

    Function NewReceipt(ByVal service As PosService, Optional ByVal docSID As Long = 7001) As Receipt
        Dim receipt As New Receipt(service.Store, docSID)
        service.Track(receipt)
        Return receipt
    End Function

    ''' <summary>Writes a fresh settings file with its defaults, then the given values.</summary>
    Sub ResetSettings(ParamArray settings As String())
        If IO.File.Exists(configFileFullPath) Then IO.File.Delete(configFileFullPath)
        If IO.File.Exists(ConfigFilePath & "TotalCustomerOld.config") Then IO.File.Delete(ConfigFilePath & "TotalCustomerOld.config")
        APP_Config.ValidateAppConfig(ConfigFilePath, configFileName)
        For i As Integer = 0 To settings.Length - 1 Step 2
            cfgSet(configFileFullPath, settings(i), settings(i + 1))
        Next
    End Sub

    ''' <summary>A new, empty data file in the temp folder, named in the settings.</summary>
    Function NewDataFile() As String
        Dim path As String = IO.Path.Combine(IO.Path.GetTempPath(), Guid.NewGuid().ToString("N") & ".acdf")
        APP_Data.clsData.dbValidates(path, "Total Customer")
        cfgSet(configFileFullPath, "TCDatafile", path)
        Return path
    End Function

    Function RowCount(ByVal dataFile As String) As Integer
        Return APP_Data.clsData.AgeVerificationHistory(dataFile, Date.Today, Date.Today, False).Rows.Count
    End Function

    Function ParseCard(ByVal data As String) As IdentificationCard
        Dim card As New IdentificationCard
        Assert.True(card.ParseData(data, False, False, False))
        Return card
    End Function

    ''' <summary>
    ''' Answers a dialog shown on this thread the way a person would: a timer, ticking inside the
    ''' dialog's message loop, finds the first visible form of type T that matches and answers it.
    ''' </summary>
    Sub Answer(Of T As Form)(ByVal answerIt As Action(Of T), Optional ByVal matches As Func(Of T, Boolean) = Nothing)
        Dim answered As T = Nothing
        Dim timer As New System.Windows.Forms.Timer With {.Interval = 100}
        AddHandler timer.Tick, Sub()
                                   If answered IsNot Nothing Then
                                       ' Ticks on until the dialog's loop has seen it close.
                                       If answered.IsDisposed OrElse Not answered.Visible Then timer.Dispose()
                                       Return
                                   End If
                                   answered = Application.OpenForms.OfType(Of T)().FirstOrDefault(Function(f) f.Visible AndAlso (matches Is Nothing OrElse matches(f)))
                                   If answered IsNot Nothing Then answerIt(answered)
                               End Sub
        timer.Start()
    End Sub

    ''' <summary>A manual entry on the age prompt for someone born on that day.</summary>
    Sub AnswerAgePromptManually(ByVal birthDate As Date)
        Answer(Of frmAgeVerificationPrompt)(Sub(prompt)
                                                 prompt.ShowManualEntry()
                                                 prompt.txtBirthDate.Text = birthDate.ToString("MM\/dd\/yyyy")
                                                 prompt.txtIDNumber.Text = "D1234"
                                                 prompt.AcceptManualEntry()
                                             End Sub)
    End Sub

End Module

Friend Module DialogsOnOtherThreads

    ''' <summary>
    ''' Answers a message box that a worker thread of the add-on shows: it is looked for from here
    ''' and answered on its own thread.
    ''' </summary>
    Sub AnswerMessageBoxOnAnyThread(ByVal caption As String, ByVal result As System.Windows.Forms.DialogResult)
        Dim watcher As New Threading.Thread(Sub()
                                                Dim deadline As Date = Date.Now.AddSeconds(20)
                                                While Date.Now < deadline
                                                    Try
                                                        Dim box As Form = Application.OpenForms.OfType(Of Form)().FirstOrDefault(Function(f) f.Visible AndAlso f.Text = caption)
                                                        If box IsNot Nothing Then
                                                            box.Invoke(Sub() box.DialogResult = result)
                                                            Return
                                                        End If
                                                    Catch ex As InvalidOperationException
                                                    End Try
                                                    Threading.Thread.Sleep(100)
                                                End While
                                            End Sub) With {.IsBackground = True}
        watcher.Start()
    End Sub

    ''' <summary>
    ''' The membership check of a receipt's customer ends on a worker thread, reading the worker's
    ''' fields; the next customer change waits for it as a cashier would.
    ''' </summary>
    Sub LetCustomerCheckFinish()
        Threading.Thread.Sleep(500)
    End Sub

    ''' <summary>Waits up to 20 s for a condition that a worker thread makes true.</summary>
    Function WaitFor(ByVal condition As Func(Of Boolean)) As Boolean
        Dim deadline As Date = Date.Now.AddSeconds(20)
        While Date.Now < deadline
            If condition() Then Return True
            Application.DoEvents()
            Threading.Thread.Sleep(50)
        End While
        Return condition()
    End Function

End Module
