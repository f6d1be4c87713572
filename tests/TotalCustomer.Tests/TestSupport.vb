Imports System.ComponentModel.Composition
Imports System.ComponentModel.Composition.Hosting
Imports System.Reactive.Subjects
Imports Intuit.RSG.AddonContracts
Imports Intuit.RSG.AddonContracts.Host
Imports Xunit

' The settings file sits at one fixed path, so the tests run one after another.
<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' A point-of-sale service for tests: documents are pushed through Changes, requests are answered
''' by Answer (empty by default), and messages are kept.
''' </summary>
Public Class TestService
    Implements IPOSService
    Public ReadOnly Changes As New Subject(Of IPOSEntity)
    Public ReadOnly Messages As New List(Of String)
    Public Answer As Func(Of String, String) = Function(request) String.Empty

    Public ReadOnly Property WhenDocumentChanged As IObservable(Of IPOSEntity) Implements IPOSService.WhenDocumentChanged
        Get
            Return Changes
        End Get
    End Property

    Public Function ProcessQBPOSXMLRequest(request As String) As String Implements IPOSService.ProcessQBPOSXMLRequest
        Return Answer(request)
    End Function

    Public Sub ShowMessage(message As String) Implements IPOSService.ShowMessage
        Messages.Add(message)
    End Sub

    Public Function HasRight(right As Right) As Boolean Implements IPOSService.HasRight
        Return True
    End Function
End Class

Friend Module TestSupport

    ''' <summary>
    ''' Composes the add-on as the host does: a catalog over its assembly and the service exported
    ''' into the container.
    ''' </summary>
    Function Compose(ByVal service As IPOSService) As CompositionContainer
        Dim container As New CompositionContainer(New AssemblyCatalog(GetType(TotalCustomer_SideSettingsButton).Assembly))
        container.ComposeExportedValue(Of IPOSService)(service)
        Return container
    End Function

    ''' <summary>Writes a fresh settings file with its defaults, then the given values.</summary>
    Sub ResetSettings(ParamArray settings As String())
        If IO.File.Exists(configFileFullPath) Then IO.File.Delete(configFileFullPath)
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

    Function ParseCard(ByVal data As String) As IdentificationCard
        Dim card As New IdentificationCard
        Assert.True(card.ParseData(data, False, False, False))
        Return card
    End Function

End Module
