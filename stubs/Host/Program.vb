' The example host's start: the store, the point-of-sale service, the add-on loaded through MEF,
' and the window. Run it with MONO_IOMAP=all (see the README).
Imports System.IO

Module Program
    <STAThread>
    Sub Main()
        Application.EnableVisualStyles()
        Dim baseDir As String = AppDomain.CurrentDomain.BaseDirectory
        Dim service As New PosService(PosStore.Load(Path.Combine(baseDir, "store.xml")))
        Dim addons As New AddonHost(service, Path.Combine(baseDir, "TotalCustomer.dll"))
        addons.Load()
        Application.Run(New MainForm(service, addons))
        addons.Dispose()
    End Sub
End Module
