' Keeps a points balance that is stored in a LicProtector license file, or fetched through
' getPOINTS when web points are in use, and checks a serial number against a fixed list. Each
' license-touching routine creates its own LicProtector instance, calls PrepareAdvanced with
' sLicPath and sReadKey before any GetVal or SetVal, and calls Quit at the end. getNoOfExports is
' the shared reader: it refreshes ButtonItem23 and caches the local balance in the module-level
' currentPoints. addExports later reads that cache, and it also decides which source the next
' getNoOfExports call uses.
Option Strict Off
Option Explicit On

Imports System.Drawing.Printing
Imports System.Text
Imports Newtonsoft.Json.Linq
Imports RestSharp
Imports solriBex.cabConstants
Imports System.Security.Cryptography

Partial Module protectAPP

	Function isPinnKunde(checkSerialNo As String) As Boolean

        ' Each Case compares the whole serial string, and a Case line may list two serials; a
        ' listed serial returns True and anything else reaches False.
        Select Case checkSerialNo 'nur diese Seriennummern werden behandelt

		'should be sorted Descending for using less code

		'diese 3 brauchen leider jeweils einen eigenen Code:
		Case "iYFFs-37vC9-9CID3-EWl76-fioCN-Fq9DP"
			Return True
		Case "yvFFo-37vug-9CIDo-EWl76-uioCN-FvqDD"
			Return True
		Case "09FFH-37vC9-9CID0-EWl76-FioCN-Fb9D1"
			Return True

		Case "ktFFm-37vug-9CIDT-EWl76-PioCN-F6qDX" 'licArcGIS
			Return True
		Case "ujFFw-37vug-9CIDo-EWl76-WioCN-FaqD7" 'licAdmin
			Return True

		Case "OVFF4-37vug-9CID7-EWl76-VioCN-FnqD6" 'licNoConnect
            Return True
        Case "zHFFW-37vC9-9CIDj-EWl76-IioCN-F39Dn" 'IFCTest
            Return True
		Case "sEFFr-37vC9-9CIDK-EWl76-6ioCN-Fj9Dk"
			Return True
		Case "T3FFv-37vC9-9CID4-EWl76-EioCN-Fa9DE"
			Return True

		Case "PqFFY-37vC9-9CIDy-EWl76-XioCN-Fz9DO"
			Return True
		Case "rdFFg-37vug-9CID6-EWl76-cioCN-F5qDb", "QbFFC-37vC9-9CIDy-EWl76-EioCN-FJ9Dw"
			Return True


		Case "p7FF3-37vC9-9CIDf-EWl76-PioCN-F69D6", "BnFFO-37vC9-9CIDp-EWl76-aioCN-Fr9D9"
			Return True
		Case "ncFF4-37vC9-9CIDl-EWl76-oioCN-FV9DK", "CtFFI-37vC9-9CIDF-EWl76-LioCN-FT9D3"
			Return True
		Case "FPFFP-37vC9-9CIDa-EWl76-IioCN-Fd9Ds", "eLFFg-37vC9-9CIDe-EWl76-XioCN-Fq9Db"
			Return True
		Case "itFFO-37vC9-9CIDb-EWl76-sioCN-FN9De", "J8FFm-37vC9-9CIDD-EWl76-oioCN-FE9DR"
			Return True
		Case "BiFFQ-37vC9-9CIDF-EWl76-fioCN-Fl9Dr", "2gFFP-37vug-9CIDt-EWl76-AioCN-FWqD6"
			Return True
		Case "8rFFa-37vug-9CIDB-EWl76-tioCN-FTqDH", "94FF7-37vC9-9CID7-EWl76-aioCN-F89DH"
			Return True

		Case "gFFFQ-37vC9-9CIDG-EWl76-MioCN-Fg9Dn", "9eFF6-37vC9-9CIDt-EWl76-gioCN-Fw9Db"
			Return True

		Case "gwFF8-37vug-9CIDZ-EWl76-5ioCN-FfqDr", "0fFFt-37vC9-9CID5-EWl76-aioCN-Fm9D6"
			Return True
		Case "wmFFm-37vC9-9CI-Du-EWl76-JioCN-F29D9", "jsFFW-37vC9-9CID4-EWl76-3ioCN-Fx9D8"
			Return True

		Case "7kFFy-37vC9-9CIDR-EWl76-FioCN-FP9Db", "QuFFP-37vC9-9CID1-EWl76-IioCN-Fa9Dc"
			Return True

		Case "vKFFk-37vug-9CID8-EWl76-RioCN-FPqD6", "0pFFJ-37vC9-9CIDa-EWl76-1ioCN-Ft9DL"
			Return True

		Case "zZFFO-37vC9-9CIDx-EWl76-cioCN-Fw9D0", "8YFFP-37vug-9CIDA-EWl76-6ioCN-FOqD3"
			Return True

		Case "DIFFr-37vC9-9CIDS-EWl76-mioCN-Fv9D5", "G6FFj-37vug-9CID7-EWl76-8ioCN-FdqDp"
			Return True

		Case "ALFFV-37vC9-9CIDm-EWl76-JioCN-FD9Dl", "oBFFY-37vC9-9CIDy-EWl76-2ioCN-F39D3"
			Return True

		Case "V7FFX-37vC9-9CIDB-EWl76-VioCN-Fl9DK", "G5FFx-37vC9-9CIDm-EWl76-7ioCN-Fj9Dd"
			Return True

		Case "UwFFc-37vC9-9CIDY-EWl76-YioCN-FQ9DK", "1RFFo-37vC9-9CIDV-EWl76-RioCN-FQ9D6"
			Return True

		Case "6MFFB-37vC9-9CIDQ-EWl76-tioCN-FZ9DR", "TgFFu-37vC9-9CIDX-EWl76-LioCN-F89DP"
			Return True

		Case "rsFFl-37vug-9CIDB-EWl76-2ioCN-FXqDx", "AtFFY-37vC9-9CIDv-EWl76-UioCN-FP9DP"
			Return True

		Case "tWFFK-37vC9-9CIDe-EWl76-CioCN-Fj9DG", "8MFFd-37vC9-9CIDO-EWl76-pioCN-Fw9Dm"
			Return True

		Case "7yFFL-37vC9-9CIDw-EWl76-WioCN-F19DL", "yGFFR-37vC9-9CIDU-EWl76-kioCN-Fz9D7"
			Return True

		Case "nRFF0-37vC9-9CIDC-EWl76-hioCN-Fi9Dt", "QgFFS-37vC9-9CIDT-EWl76-tioCN-Fj9DP"
			Return True

		Case "ThFFa-37vC9-9CIDq-EWl76-xioCN-F59De", "FWFFZ-37vC9-9CIDV-EWl76-HioCN-Fq9D2"
			Return True
		Case "lHFFj-37vC9-9CIDS-EWl76-EioCN-FJ9Dg", "l2FFh-37vC9-9CIDX-EWl76-XioCN-Fq9Dd"
			Return True
		Case "CGFF0-37vug-9CIDM-EWl76-DioCN-FEqDc"
			Return True
		Case "stFF8-37vC9-9CID0-EWl76-hioCN-FV9DI"
			Return True

		Case "fkFF6-37vug-9CIDK-EWl76-iioCN-F5qDw"
			Return True
		Case "jUFFF-37vug-9CIDi-EWl76-KioCN-FsqD7"
			Return True
		Case "1YFFG-37vug-9CIDC-EWl76-bioCN-FUqDo"
			Return True

		Case "hFFFG-37vug-9CIDe-EWl76-VioCN-F7qDq"
			Return True
		Case "NhFFB-37vC9-9CIDE-EWl76-fioCN-FA9DV"
			Return True
		Case "RbFFc-37vC9-9CIDm-EWl76-tioCN-Fu9De"
			Return True
		Case "HnFF5-37vC9-9CIDO-EWl76-GioCN-FK9D6"
			Return True
		Case "G2FF5-37vC9-9CIDK-EWl76-GioCN-Fw9Dm"
			Return True
		Case "esFFS-37vC9-9CIDo-EWl76-nioCN-Fc9Du"
			Return True
		Case "m2FFj-37vC9-9CIDD-EWl76-AioCN-FU9Dt"
			Return True
		Case "tsFFK-37vug-9CIDz-EWl76-nioCN-FyqDw"
			Return True
		Case "DrFFa-37vC9-9CIDc-EWl76-IioCN-F69Dc"
			Return True
		Case "wRFFZ-37vC9-9CIDy-EWl76-SioCN-Fg9Dy"
			Return True

		Case "65FFL-37vug-9CIDA-EWl76-dioCN-F9qDp"

			Return True

		' The empty string and unlisted serials give the same False result; the separate Case only
		' carries its own comment.
		Case ""
			'terminate here if no Code is found
			Return False
		Case Else
			'terminate here if no serial number is found
			Return False
	End Select

End Function
Sub showLicViewer()
		' The currentPoints declared below is a local that shadows the module-level field of the
		' same name.
		Dim lp As LicProtector.LicProtectorEXE510 = Nothing
		lp = Nothing

        lp = New LicProtector.LicProtectorEXE510

        lp.PrepareAdvanced(sLicPath, sReadKey)

        ' getNoOfExports also refreshes the button text and the module-level cache as a side
        ' effect.
        Dim currentPoints As Double = getNoOfExports()
        If currentPoints = 10000 Then
            currentPoints = 10001 'das verhindert, dass der Viewer anzeigt sie besitzen keine BrararioPOINTS, wenn der Wert auf 10000 steht
        End If

        ' The arguments are passed to the viewer unchanged.
        If isPointsVersion Then lp.SetLicViewerButton(6, 2)

        lp.ShowLicViewer() 'Lizenzviewer anzeigen

        ' Read again after the viewer closes, because the viewer may have changed the stored
        ' value.
        Dim exportPoints As Double = getNoOfExports()
        ' If the value changed while the viewer was open, the new value is added to the balance
        ' read before. Example: 300 before, the viewer sets 500, the result is 800. The sum is
        ' skipped when startPelraTo is True.
        If exportPoints <> currentPoints And startPelraTo = False Then
            ' The 10001 marker is turned back to 10000 before the sum. Example: 10000 before
            ' becomes 10001 while the viewer is open; if the viewer sets 500, the restored 10000
            ' is used and 10500 is written.
            If currentPoints = 10001 Then currentPoints = 10000
            lp.SetVal("TCPTS", "TLI", exportPoints + currentPoints)
            TelteDex2017.showMsgTelteDex(msgAktuell & exportPoints + currentPoints & " BrararioPOINTS", "BrararioPOINTS", True)
        End If

        If Not IsNothing(lp) Then
            lp.Quit()
        End If

    End Sub
    '''''''''''''''''''''''
    Sub removeBrararioPOINTS(noPoints As Long, logString As String)


        ' As in showLicViewer, the currentPoints declared here is a local and does not touch the
        ' module-level cache.
        Dim lp As LicProtector.LicProtectorEXE510 = Nothing
        lp = Nothing

        lp = New LicProtector.LicProtectorEXE510

        lp.PrepareAdvanced(sLicPath, sReadKey)

        ' With Option Strict Off, the value from GetVal is converted implicitly to Integer.
        Dim currentPoints As Integer = lp.GetVal("TCPTS", "TLI")

        ' In web mode, the online balance replaces the value read from the license file.
        If isWebPoints Then currentPoints = getPOINTS()

        ' A balance smaller than the cost only shows a message, yet the INI write, log line,
        ' deletePOINTS and note below still run after this branch.
        If currentPoints < noPoints Then
            TelteDex2017.showMsgTelteDex(msgKeineExporte, "", True)
        ElseIf isWebPoints Then
            ' Web mode only displays the remainder here: 300 points with a cost of 50 shows 250.
            ' The actual deduction is left to deletePOINTS.
            TelteDex2017.showMsgTelteDex((currentPoints - noPoints).ToString & msgTPUebrig, "", True)
            TelteDex2017.ButtonItem23.Text = (currentPoints - noPoints).ToString & vbNewLine & "BrararioPOINTS"
        Else
            ' Local mode writes the remainder into the license field and reports success only when
            ' SetVal returns LP_SUCCESS.
            If lp.SetVal("TCPTS", "TLI", currentPoints - noPoints) = LicProtector.LPStatusEXE510.LP_SUCCESS Then
                TelteDex2017.showMsgTelteDex(getNoOfExports() & msgTPUebrig, "", True)
            Else
                TelteDex2017.showMsgTelteDex(msgTPSchreibgeschuetzt, "", True)
            End If
        End If

        ' Stores the balance as read after the deduction in the INI file, keyed by the license
        ' serial.
        INI.Schreiben("TP", licSerialNumber, getNoOfExports(), iniTelteDex)

        ' Append mode creates the log file in the startup folder if it is missing and adds to its
        ' end otherwise.
        Dim fs As New IO.FileStream(Application.StartupPath & "\BrararioPOINTS.log", IO.FileMode.Append, IO.FileAccess.Write)
        Dim sW As New IO.StreamWriter(fs, System.Text.Encoding.Default)

        ' Each log line is semicolon-separated: serial, timestamp, the caller's text and the
        ' balance after the deduction.
        sW.WriteLine(lp.GetSerial("TC001") & ";" & DateTime.Now & ";" & logString & ";" & getNoOfExports() & " BrararioPOINTS")

        ' Closing the writer first flushes its buffered text into the stream.
        sW.Close()
        fs.Close()

        deletePOINTS(noPoints)
        zohoPutNoteToSNr(logString)

        If Not IsNothing(lp) Then
            lp.Quit()
        End If

    End Sub
    Function getNoOfExports() As Long
        Dim lng As Long
        Dim lngPoints As Long

        ' Web mode, or a cached balance above 300000, reads the balance online; that branch leaves
        ' the cache and the button text unchanged.
        If isWebPoints Or currentPoints > 300000 Then
            lngPoints = getPOINTS()
        Else
            Dim lp As LicProtector.LicProtectorEXE510 = Nothing
            lp = Nothing

            lp = New LicProtector.LicProtectorEXE510

            lng = lp.PrepareAdvanced(sLicPath, sReadKey)

            lngPoints = lp.GetVal("TCPTS", "TLI")

            If Not (lp Is Nothing) Then
                lp.Quit()
            End If

            ' Offline, the button shows zero, but the function still returns the value read from
            ' the file.
            If isConnectedToInternet Then
                TelteDex2017.ButtonItem23.Text = lngPoints & vbNewLine & "BrararioPOINTS"
            Else
                TelteDex2017.ButtonItem23.Text = "Offline. 0" & " BrararioPOINTS"
            End If

            ' Caches the file balance for the check above and for the web branch of addExports.
            currentPoints = lngPoints
        End If

        ' The result is returned by assigning to the function name.
        getNoOfExports = lngPoints


    End Function
    '''''''''''''''''''''''
    Function addExports(codePOINTS As String) As Long
        Dim lng As Long
        Dim lngTP As Double
        Dim lp As LicProtector.LicProtectorEXE510 = Nothing
        lp = Nothing

        lp = New LicProtector.LicProtectorEXE510

        lng = lp.PrepareAdvanced(sLicPath, sReadKey)

        ' The balance before the code is applied; it is returned unchanged from every early exit.
        Dim secureTP As Double = lp.GetVal("TCPTS", "TLI")
        ' 10000, 10001 and 10002 are held as 11111, 11112 and 11113 until they are mapped back
        ' before the sum below, so early exits return the mapped value.
        If secureTP = 10000 Then
            secureTP = 11111
        ElseIf secureTP = 10001 Then
            secureTP = 11112
        ElseIf secureTP = 10002 Then
            secureTP = 11113
        End If


        ' Points are added only when the online check of the code succeeds; otherwise the stored
        ' value stays as it was.
        If Not lp.GetKeyForceOnlineCheck(codePOINTS) Then 'TP hochzählen
            TelteDex2017.showMsgTelteDex("Code kann nicht Online überprüft werden!" & vbNewLine &
                                      "Fordern Sie einen neuen Code an." & vbNewLine & vbNewLine &
                                      "Code cannot be checked online!" & vbNewLine &
                                      "Ask for a new code.", "Hinweis", True)
            If Not (lp Is Nothing) Then
                lp.Quit()
            End If

            addExports = secureTP
        Else
            ' A return code of 0 means the code was applied; other codes are shown with their
            ' error text.
            Dim retCode As Long = lp.ApplyActivationKey(codePOINTS)

            ' Read again, because applying the code overwrites the field.
            lngTP = lp.GetVal("TCPTS", "TLI")
            ' In a demo, a value above 2000 after applying stops here and returns the earlier
            ' balance.
            If lngTP > 2000 And isDemo Then
                TelteDex2017.showMsgTelteDex(useLanguage.msgMax2000Points, useLanguage.msgWarning, True)
                If Not (lp Is Nothing) Then
                    lp.Quit()
                End If

                Return secureTP
            End If

            If isWebPoints Then

                If retCode = 0 Then
                    ' The web balance receives the value that the code wrote into the field.
                    addPOINTS(lngTP)
                    lngTP = currentPoints 'muss so gemacht werden, mit getPOINTS() gibts ein Fehler weil der Online Prozess noch nicht abgeschlossen wurde. user denkt ihm wurden keine TP aufgebucht und kauft nochmal TP -> fail
                ElseIf Not retCode = 0 Then
                    Dim returnText As String
                    returnText = "Returncode: " & retCode.ToString & ". " & lp.GetErrorMessage(retCode)
                    TelteDex2017.showMsgTelteDex(returnText, "", True)
                End If

            Else
                If Not retCode = 0 Then
                    Dim returnText As String
                    returnText = "Returncode: " & retCode.ToString & ". " & lp.GetErrorMessage(retCode)
                    TelteDex2017.showMsgTelteDex(returnText, "", True)
                Else

                    ' The code replaces the field, so the earlier balance is added back. Example:
                    ' 300 before and 500 from the code gives 800.
                    If Not lngTP = secureTP Then
                        If secureTP = 11111 Then
                            secureTP = 10000
                        ElseIf secureTP = 11112 Then
                            secureTP = 10001
                        ElseIf secureTP = 11113 Then
                            secureTP = 10002
                        End If

                        ' The values 10001 and 10002 written by a code count as 50000 and 100000.
                        ' Example: 300 before and 10001 from the code gives 50300.
                        If lngTP = 10001 Then
                            lng = lp.SetVal("TCPTS", "TLI", 50000 + secureTP)
                            lngTP = 50000 + secureTP
                        ElseIf lngTP = 10002 Then
                            lng = lp.SetVal("TCPTS", "TLI", 100000 + secureTP)
                            lngTP = 100000 + secureTP
                        Else
                            lng = lp.SetVal("TCPTS", "TLI", lngTP + secureTP)
                            lngTP = lngTP + secureTP
                        End If
                    End If

                End If
            End If


            If Not (lp Is Nothing) Then
                lp.Quit()
            End If

            ' Returns the new total after a local success, the value read from the field after a
            ' failed code, or the cached balance in web mode.
            Return lngTP
        End If

    End Function
End Module
