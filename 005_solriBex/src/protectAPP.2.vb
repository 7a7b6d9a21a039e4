' Turns a licence record, passed as a string array, into the program's edition state: a partner
' label, a module level, a pro flag and a set of feature-off switches. It then writes those values
' into the licence configuration. The first array element carries the module code and sometimes
' text markers, the second decides pro status in some cases, and the third must hold a date. Three
' further routines compare the HTTP serial number, or a passed one, with fixed lists and set or
' return a matching flag. The mapping routine reads and writes module-level state, so the feature
' switches it sets persist after it returns.
Imports DevExpress.Utils.MVVM
Imports Eyeshot.Interfaces
Imports Newtonsoft.Json
Imports System.ComponentModel
Imports System.Deployment.Application
Imports System.Security.Cryptography
Imports System.Windows.Forms.VisualStyles.VisualStyleElement

Partial Module protectAPP

    '###########################################################################
    '                                   Lizenz

    Public snrModuleZohoArray() As String
    ''' <summary>
    ''' The array needs at least three elements: index 0 is the module code with optional text,
    ''' index 1 a second code used for pro status, and index 2 a date string. A shorter array, or a
    ''' date that cannot be converted, raises an error where it is read. The partner is derived
    ''' first, then the module, then the switches, so later steps depend on the partner chosen here.
    ''' </summary>
    Private Sub checkValModulePartnerZoho(ByVal snrModuleZohoArray() As String)

        'Partner festlegen und Module --------
        If valPartner = "BrararioPOINTS" Then
            valModule = "0"
        ElseIf valPartner = "TelteDex Abo" And valModule = "" Then
            valModule = "0"
        End If

        ' Val reads only the leading number, so "Design" text with no number, or an empty string,
        ' gives 0. For example, a first element of "Design only" selects the design partner, while
        ' "0" or "" selects the Go partner. Codes with no branch here, such as 2 or 5, fall to the
        ' default partner.
        If Val(snrModuleZohoArray(0)) = 0 And snrModuleZohoArray(0).Contains("Design") Then
            valPartner = "TelteDex Design only"
        ElseIf Val(snrModuleZohoArray(0)) = 0 Then
            valPartner = "TelteDex Go"
        ElseIf Val(snrModuleZohoArray(0)) = 1 Then
            valPartner = "BrararioPOINTS"
            isPointsVersion = True
        ElseIf Val(snrModuleZohoArray(0)) = 6 Then
            valPartner = "Norvovex Light"
        ElseIf Val(snrModuleZohoArray(0)) = 7 Then
            valPartner = "RendaRa"
        ElseIf Val(snrModuleZohoArray(0)) = 8 Then
            valPartner = "SELRABEX"
        ElseIf Val(snrModuleZohoArray(0)) = 9 Then
            valPartner = "SELRABEX"
        ElseIf Val(snrModuleZohoArray(0)) = 10 Then
            valPartner = "Demo"
        ElseIf Val(snrModuleZohoArray(0)) = 11 Then
            valPartner = "RendaRa Light"
        ElseIf Val(snrModuleZohoArray(0)) = 50 Then
            valPartner = "PelraTo"
            ' Code 50 becomes the customer variant only when the ini value Customer in section
            ' PelraTo equals "2"; code 51 selects that variant directly.
            If ini.Lesen("PelraTo", "Customer", iniTelteDex) = "2" Then
                valPartner = "PelraToKunde"
                startPelraToCustomer = True
            End If
        ElseIf Val(snrModuleZohoArray(0)) = 51 Then
            valPartner = "PelraToKunde"
            startPelraToCustomer = True
        ElseIf Val(snrModuleZohoArray(0)) = 60 Then
            valPartner = "Box"
            startBox = True
        Else
            valPartner = "TelteDex"
        End If
        ' The numeric code overwrites any module value chosen above, and text markers can then
        ' override it. For example, "5 Gold ohne CNC" gives Val 5 but ends as "2", and "3 Gold mit
        ' CNC" ends as "5".
        valModule = Val(snrModuleZohoArray(0))
        If snrModuleZohoArray(0).Contains("Gold ohne CNC") Then
            valModule = "2"
        ElseIf snrModuleZohoArray(0).Contains("Gold mit CNC") Then
            valModule = "5"
        End If

        'Ausnahme Blacklist -------
        If valModule = "90" Then valBlacklist = "1"

        'Check, ob Zoho Seriennummer ein "" ist, dann neu aufsetzen ---------
        If snrModuleZohoArray(0) = "" Then

            ' An empty first element means no module is recorded yet. Unless the program is
            ' limited to Go mode, the module is derived from the current print, optimisation and
            ' CNC switches and then saved. For example, print and optimisation enabled with CNC
            ' disabled gives "3", and only print enabled with CNC gives "5".
            If Not goOnly Then

                If Not noPrint And Not noOPT Then 'Modul IV
                    If noCNC Then valModule = "3" Else valModule = "6"
                ElseIf Not noPrint Then 'Modul III
                    If noCNC Then valModule = "2" Else valModule = "5"
                Else          'Modul II
                    If noCNC Then valModule = "1" Else valModule = "4"
                End If

                If valPartner = "TelteDex Go" Then valPartner = "TelteDex"
                isProVersion = True : valSVPro = "1"

                saveData()

            End If

        Else   'seriennummer ist bereits in Zoho vorhanden OK

            ' A recorded entry starts from the Go-only state, and each partner branch below then
            ' reopens the features that partner is allowed.
            goOnly = True
            If valPartner = "TelteDex Design only" Then
                noPartlist = True : noCNC = True : noPrint = True : noOPT = True
            ElseIf valPartner = "TelteDex Go" Or valPartner = "BrararioPOINTS" Then


            ElseIf valPartner = "TelteDex Abo" Then

                goOnly = False
                noCNC = True : noOPT = True : no2D = True : no3D = True

                If valModule = 10 Then 'Modul I
                ElseIf valModule = 20 Then 'Modul II
                    no2D = False
                ElseIf valModule = 30 Then 'Modul III
                    noOPT = False : no3D = False
                End If

            ElseIf valPartner = "PelraTo" Then

                ' The code 50 partner always gets every feature and module "6", regardless of the
                ' recorded code.
                startPelraTo = True
                goOnly = False
                noPrint = False : noOPT = False : noCNC = False
                valModule = "6"

            ElseIf valPartner = "PelraToKunde" Then

                ' The customer variant keeps CNC, print and optimisation off but leaves Go-only
                ' mode.
                startPelraTo = True
                noCNC = True

                goOnly = False : noPrint = True : noOPT = True

            Else

                'CNC Freischalten für Modul IV
                If valModule < 4 Then noCNC = True Else noCNC = False

                ' Modules below 4 have CNC turned off just above. Module 0 is the restricted
                ' level: Go-only, with no print, optimisation or parts list, and pro only when the
                ' stored pro value is already "1".
                If valModule = 0 Then

                    goOnly = True : noPrint = True : noOPT = True
                    noPartlist = True

                    If valSVPro = "1" Then

                        isProVersion = True

                    Else
                        isProVersion = False

                    End If

                ElseIf valModule = 2 Or valModule = 4 Or valModule = 8 Then

                    goOnly = False : noPrint = False : noOPT = True
                    isProVersion = True : valSVPro = "1"

                    ' Pro status here also needs a second code of 2 to 5, or 9. For example, a
                    ' second element of "1" or "7" clears pro and sets its stored value to "0",
                    ' while "9" keeps it.
                    If (Val(snrModuleZohoArray(1)) < 2 Or Val(snrModuleZohoArray(1)) > 5) And Not Val(snrModuleZohoArray(1)) = 9 Then
                        isProVersion = False : valSVPro = "0"
                    End If

                ElseIf valModule = 3 Or valModule = 5 Or valModule = 7 Or valModule = 9 Then

                    ' Modules 3, 5, 7 and 9 enable print and optimisation with pro. Modules 5, 7
                    ' and 9 are then normalised to 6, and because they are at least 4, CNC stays
                    ' enabled.
                    goOnly = False : noPrint = False : noOPT = False : isProVersion = True
                    valSVPro = "1"

                    'Modul IV (Gold) mit CNC
                    If valModule = 5 Or valModule = 7 Or valModule = 9 Then valModule = 6

                End If

            End If

            ' Runs after the partner branch and can only turn pro on, never off. For Go-only mode
            ' or modules 0, 1, 2 or 4, either a stored pro value of "1" or a second code of
            ' exactly 2 makes the version pro.
            If goOnly Or valModule = 0 Or valModule = 1 Or valModule = 2 Or valModule = 4 Then
                If valSVPro = "1" Then
                    isProVersion = True
                ElseIf Val(snrModuleZohoArray(1)) = 2 Then
                    isProVersion = True
                End If
            End If

        End If

        If valPartner = "" Then

            valPartner = "TelteDex"

            If isZenviTec(licSerialNumber) Then
                ini.Schreiben("Hotline", "SELRABEX", "1", iniTelteDex)
                ini.Schreiben("Hotline", "Tetris", "0", iniTelteDex)
                valPartner = "SELRABEX"

            ElseIf isDemo Then
                ini.Schreiben("Hotline", "SELRABEX", "0", iniTelteDex)
                ini.Schreiben("Hotline", "Tetris", "0", iniTelteDex)
                valPartner = "Demo"  ' bei nichteingabe -> weiss nicht ob hier Fehler

            ElseIf isBrararioCUP2020 Then
                ini.Schreiben("Hotline", "SELRABEX", "0", iniTelteDex)
                ini.Schreiben("Hotline", "Tetris", "0", iniTelteDex)
                valPartner = "BrararioCUP_2020"       ' bei nichteingabe -> weiss nicht ob hier Fehler

            ElseIf startBox Then
                ini.Schreiben("Hotline", "SELRABEX", "0", iniTelteDex)
                ini.Schreiben("Hotline", "Tetris", "0", iniTelteDex)
                valPartner = "Box"   ' bei nichteingabe -> weiss nicht ob hier Fehler

            ElseIf isPointsVersion Then
                ini.Schreiben("Hotline", "SELRABEX", "0", iniTelteDex)
                ini.Schreiben("Hotline", "Tetris", "0", iniTelteDex)
                valPartner = "BrararioPOINTS"

            ElseIf goOnly Then
                ini.Schreiben("Hotline", "SELRABEX", "0", iniTelteDex)
                ini.Schreiben("Hotline", "Tetris", "0", iniTelteDex)
                valPartner = "TelteDex Go"
            End If

            If (licFileType = "Net") Then
                ini.Schreiben("Hotline", "SELRABEX", "0", iniTelteDex)
                ini.Schreiben("Hotline", "Tetris", "0", iniTelteDex)
                valPartner = valPartner + " - NET"
            ElseIf (licFileType = "USB") Then
                ini.Schreiben("Hotline", "SELRABEX", "0", iniTelteDex)
                ini.Schreiben("Hotline", "Tetris", "0", iniTelteDex)
                valPartner = valPartner + " - USB"
            End If

            If newSerialnumber = True Then
                valPartner = "TelteDex - new entry"
            End If

            saveData()

        End If

        'Wenn BrararioPOINTS kann Version nur pro sein , OK
        If valPartner = "TelteDex Go" Or valPartner = "BrararioPOINTS" Then
            ' These two partners are always forced into Go-only mode. Their pro state is
            ' recomputed from the stored pro value or a second code of 2, and is cleared
            ' otherwise, overriding anything set above.
            goOnly = True
            If valSVPro = "1" Then
                isProVersion = True
            ElseIf Val(snrModuleZohoArray(1)) = 2 Then
                isProVersion = True
            Else
                isProVersion = False ' TelteDex Go kann nur standard sein , OK
            End If

        End If

        'Kalenderwoche auf 2 stellen
        Dim datum As Date = CType(snrModuleZohoArray(2), Date)
        ' Weeks start on Monday, and the first week of the year is the one holding at least four
        ' of its days. The date is rebuilt from year, month and day, so any time component is
        ' dropped.
        Dim strDate As String = CStr(DatePart(DateInterval.WeekOfYear, New Date(datum.Year, datum.Month, datum.Day), FirstDayOfWeek.Monday, FirstWeekOfYear.FirstFourDays))
        If strDate.Length = 1 Then strDate = "0" + strDate
        ' Year and two-digit week are joined as digits. For example, 15 March 2023 is week 11 and
        ' gives 202311, while 1 February 2023 is week 5, padded to "05", giving 202305.
        valSVVersion = CDbl(datum.Year.ToString() + strDate)
        'Übegeben SV aus Zoho an Lizenz ------------------------------
        lic.SetConfig("Date_1", valDate1, True)
        ' Together with the date entry above, these calls write the final computed module,
        ' partner, pro and version values, plus today's check date, company and user, as licence
        ' configuration entries, each passing True as the third argument.
        lic.SetConfig("Date_2", valDate2, True)
        lic.SetConfig("SV", valSV, True)
        lic.SetConfig("SVPro", valSVPro, True)
        lic.SetConfig("Blacklist", valBlacklist, True)
        lic.SetConfig("Module", valModule, True)
        lic.SetConfig("Partner", valPartner, True)
        lic.SetConfig("SVVersion", CStr(valSVVersion), True)
        lic.SetConfig("lastCheck", CStr(DateAndTime.Today), True)
        lic.SetConfig("Firma", valCompany, True)
        lic.SetConfig("User", valUser, True)

    End Sub
    ''' <summary>
    ''' Sets the flag true when the HTTP serial equals one of six listed values or is empty; any
    ''' other value sets it false. The flag is therefore reassigned on every call.
    ''' </summary>
    Sub checkForBrileVelSerial()
        If serialNumberHTTP = "iuFFZ-37vC9-9CIDK-EWl76-nioCN-FN9Do" Then 'OK
            isBRILEVELSerialnumber = True  'OK
        ElseIf serialNumberHTTP = "szFFJ-37vC9-9CIDp-EWl76-HioCN-FP9D5" Then 'OK
            isBRILEVELSerialnumber = True
        ElseIf serialNumberHTTP = "vZFFr-37vC9-9CIDO-EWl76-dioCN-FF9D0" Then 'OK
            isBRILEVELSerialnumber = True
        ElseIf serialNumberHTTP = "DwFFP-37vC9-9CIDp-EWl76-JioCN-Fp9Df" Then  'OK
            isBRILEVELSerialnumber = True
        ElseIf serialNumberHTTP = "byFFY-37vC9-9CIDY-EWl76-RioCN-FY9Dd" Then 'OK
            isBRILEVELSerialnumber = True
        ElseIf serialNumberHTTP = "HLFFk-37vC9-9CID6-EWl76-9ioCN-FM9DG" Then 'OK
            isBRILEVELSerialnumber = True
        ElseIf serialNumberHTTP = "" Then
            isBRILEVELSerialnumber = True
        Else
            isBRILEVELSerialnumber = False
        End If
    End Sub

    ''' <summary>
    ''' When the ini entry NoTelteDex in section License is "1", the flag is not touched and keeps
    ''' its previous value. Otherwise it becomes true only for a listed serial and false for any
    ''' other.
    ''' </summary>
    Sub checkForTeltedexSerial()

        If Not INI.Lesen("License", "NoTelteDex", iniTelteDex) = "1" Then
            If serialNumberHTTP = "ZHFFH-37vC9-9CIDG-EWl76-EioCN-FT9Db" Or serialNumberHTTP = "TGFFj-37vC9-9CIDL-EWl76-yioCN-FA9DG" Or serialNumberHTTP = "uDFFk-37vC9-9CIDv-EWl76-8ioCN-FB9Dd" Then ' TelteDex
                isTelteDexSerialnumber = True
            ElseIf serialNumberHTTP = "gpFFz-37vC9-9CIDf-EWl76-RioCN-Fp9Dw" Then 'TelteDex new
                isTelteDexSerialnumber = True
            ElseIf serialNumberHTTP = "99FFS-37vug-9CIDe-EWl76-VioCN-FZqD5" Then
                isTelteDexSerialnumber = True
            ElseIf serialNumberHTTP = "eeFFL-37vC9-9CID3-EWl76-YioCN-FA9DL" Then
                isTelteDexSerialnumber = True
            ElseIf serialNumberHTTP = "enFFR-37vC9-9CIDj-EWl76-sioCN-F19Dq" Then
                isTelteDexSerialnumber = True
            ElseIf serialNumberHTTP = "PjFF4-37vC9-9CID4-EWl76-fioCN-Fh9Dw" Then
                isTelteDexSerialnumber = True
            ElseIf serialNumberHTTP = "t1FF8-37vC9-9CIDu-EWl76-GioCN-Fm9Dm" Or serialNumberHTTP = "lUFF6-37vC9-9CIDk-EWl76-MioCN-F79Dl" Then ' TelteDexs
                isTelteDexSerialnumber = True
            ElseIf serialNumberHTTP = "ffFFu-37vC9-9CIDq-EWl76-oioCN-F99DX" Then
                isTelteDexSerialnumber = True
            ElseIf serialNumberHTTP = "nmFFn-37vC9-9CIDS-EWl76-zioCN-Fd9Dd" Then
                isTelteDexSerialnumber = True
            ElseIf serialNumberHTTP = "J2FF7-37vC9-9CIDt-EWl76-2ioCN-Fq9DD" Then
                isTelteDexSerialnumber = True
            ElseIf serialNumberHTTP = "oAFF2-37vC9-9CIDA-EWl76-oioCN-FQ9Di" Then
                isTelteDexSerialnumber = True
            ElseIf serialNumberHTTP = "5jFFS-37vC9-9CIDs-EWl76-HioCN-FS9Do" Then
                isTelteDexSerialnumber = True
            ElseIf serialNumberHTTP = "0lCFA-35vC9-9CGD5-EWi76-Wi7CN-F79DM" Then
                isTelteDexSerialnumber = True
            ElseIf serialNumberHTTP = "n9FFs-37vC9-9CIDg-EWl76-xioCN-FO9D2" Then
                isTelteDexSerialnumber = True
            ElseIf serialNumberHTTP = "a9FFq-37vC9-9CIDu-EWl76-fioCN-FG9Dw" Then
                isTelteDexSerialnumber = True
            ElseIf serialNumberHTTP = "fRFFh-37vC9-9CIDM-EWl76-9ioCN-FP9Dr" Then
                isTelteDexSerialnumber = True
            Else
                isTelteDexSerialnumber = False
            End If
        End If

    End Sub

    ''' <summary>
    ''' Returns True when the passed serial exactly matches a listed value. Every other serial
    ''' returns False, because a Boolean function result that is never assigned is False.
    ''' </summary>
    Function checkBlacklist(checkSerialNo As String) As Boolean
        If checkSerialNo = "ksFWX-37CC9-LCIDL-EWl76-aiopN-FP9ja" Then
            checkBlacklist = True
        ElseIf checkSerialNo = "D8F3p-35e9d-aCIDS-EWh7Z-3ioDN-FUqDb" Then
            checkBlacklist = True
        ElseIf checkSerialNo = "xYFF3-37vC9-9CIDF-EWl76-GioCN-Fi9DU" Then
            checkBlacklist = True
        ElseIf checkSerialNo = "NyFW1-37CC9-LCID1-EWl76-5iopN-Fb9jV" Then
            checkBlacklist = True
        ElseIf checkSerialNo = "CDFWR-37CC9-LCIDW-EWl76-SiopN-FF9j2" Then
            checkBlacklist = True
        ElseIf checkSerialNo = "08FWd-37CC9-LCIDX-EWl76-hiopN-FN9ja" Then
            checkBlacklist = True
        ElseIf checkSerialNo = "koFWn-37CC9-LCIDZ-EWl76-miopN-Fi9j0" Then
            checkBlacklist = True
        ElseIf checkSerialNo = "sQFWA-37CC9-LCIDQ-EWl76-SiopN-FT9jC" Then
            checkBlacklist = True
        ElseIf checkSerialNo = "6kFWR-37CC9-LCID5-EWl76-WiopN-FY9jE" Then
            checkBlacklist = True
        ElseIf checkSerialNo = "ijFWc-37CC9-LCIDG-EWl76-2iopN-FH9j6" Then
            checkBlacklist = True
        ElseIf checkSerialNo = "sQFWA-37CC9-LCIDQ-EWl76-SiopN-FT9jC" Then
            checkBlacklist = True
        ElseIf checkSerialNo = "sQFWA-37CC9-LCIDQ-EWl76-SiopN-FT9jC" Then
            checkBlacklist = True
        ElseIf checkSerialNo <> "AIFFe-37vC9-9CIDL-EWI76-xioCN-FP9DY" Then
            checkBlacklist = False
        End If

    End Function

End Module
