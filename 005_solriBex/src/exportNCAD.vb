' Opens a file in the remote-controlled nCAD application and saves it, using two library folders
' read from the INI file with a fixed fallback.
Imports System.Drawing.Imaging

Module exportNCAD

  Public Sub callRemote(inDAT As String)
    Dim LibPath1 As String = "C:\ccw2026\"
    Dim LibPath2 As String = "C:\ccw2026\"
    ' An empty INI entry keeps the default folder.
    If INI.Lesen("nCAD", "Pfad1", iniTelteDex) <> "" Then LibPath1 = INI.Lesen("nCAD", "Pfad1", iniTelteDex)
    If INI.Lesen("nCAD", "Pfad2", iniTelteDex) <> "" Then LibPath2 = INI.Lesen("nCAD", "Pfad2", iniTelteDex)
    Try
      Dim ncadRemote1 As New Obdatix.NCAD.Automation.NcadRemote
      ncadRemote1.Start(LibPath1, LibPath2, False)
      ncadRemote1.Visible = True
      ncadRemote1.StartRemote()
      Dim doku As Obdatix.NCAD.Automation.Document = ncadRemote1.OpenDocument2(inDAT)
      doku.Save()
    Catch ex As Exception
      Throw

    End Try
  End Sub


End Module
