' Reads and writes keys in Windows INI files by calling the kernel32 private profile functions
' directly. All members are shared and hold no state, so each call names its file itself; Lesen
' reads through Lesen1 and Schreiben writes through WritePrivateProfileString.
Imports System.Runtime.InteropServices
Imports System.Text

Public Class INI
   Private Declare Function WritePrivateProfileString Lib "kernel32" Alias "WritePrivateProfileStringA" (
                                                            ByVal lpApplicationName As String,
                                                            ByVal lpKeyName As String,
                                                            <MarshalAs(UnmanagedType.LPStr)> ByVal lpString As String,
                                                            ByVal lpFileName As String) As Int32

   <DllImport("kernel32", EntryPoint:="GetPrivateProfileString")>
   Public Shared Function Lesen1(ByVal Sektion As String,
                                 ByVal Key As String,
                                 ByVal StandartVal As String,
                                 ByVal Result As System.Text.StringBuilder,
                                 ByVal Size As Int32,
                                 ByVal Dateiname As String) As Int32
   End Function

   Public Shared Function Lesen(Sektion As String, Key As String, Dateiname As String) As String
      ' The buffer's capacity caps how many characters the API copies, so longer values come back
      ' truncated.
      Dim SB As New StringBuilder(1024)
      ' The empty default makes a missing section or key return an empty string, and the returned
      ' character count is discarded.
      Lesen1(Sektion, Key, "", SB, SB.Capacity, Dateiname)
      Return SB.ToString
   End Function

   Public Shared Function Schreiben(Sektion As String, Key As String, Val As String, Dateiname As String)
      WritePrivateProfileString(Sektion, Key, Val, Dateiname)
   End Function


End Class
