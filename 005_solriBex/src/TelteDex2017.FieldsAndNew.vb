Imports System.IO
Imports devDept.Geometry
Imports devDept.Eyeshot
Imports devDept.Eyeshot.Entities
Imports devDept.Graphics
Imports devDept.Eyeshot.Translators
Imports System.Collections.Generic
Imports devDept.Serialization
Imports devDept.Data.Objects
Imports devDept.Eyeshot.Header
Imports devDept.Eyeshot.Control
Imports RestSharp
Imports Newtonsoft.Json
Imports System.Drawing.Drawing2D
Imports DevComponents.UI.Theming.HitTest
Imports System.Runtime.CompilerServices
Imports Newtonsoft.Json.Linq
Imports devDept.Eyeshot.UserInterfaces
Partial Public Class TelteDex2017
    Inherits DevComponents.DotNetBar.Metro.MetroForm

    ''' <summary>
    ''' Stays 0 until a mouse handler stores a button value in it.
    ''' </summary>
    Dim lastMouseButtonPressed As Integer = 0
    Public languageUsed As New language
    Public saveLlanguageUsed As Boolean = False
    Public DragStr As String = ""
    Public arrowBig As Integer = -1
    Public impOBJActive As Boolean = False
    Public objName As New List(Of String)
    Public objID As New List(Of Integer)
    Public session As New Session()
    Public backupTC3D As Integer = 1
    Public updateUIActive As Integer = 0
    Public comboChangeUI As Integer = 0
    Public UIChanged As Integer = 0
    Public textboxChanging As Boolean = False
    Public noRecalcPartlist As Boolean = False
    Dim hidePosRadialMenuLeft As Integer = -100
    Dim hidePosRadialMenuTop As Integer = 0
    Public pickRadius As Integer = 10
    Public pickRadiusEntity As Integer = 50
    Public connAreaVisible As Integer = 0 'alle oder nur inneren unsichtbar machen

    Private ShiftDown As Boolean = False
    Private CTRLDown As Boolean = False
    Private AltDown As Boolean = False

    Dim endMouseMove As Boolean = False

    Dim areaCopyStr As String = ""
    Dim areaCopyLevel As Integer = -1
    Dim areaCabID As Integer = -1

    Public drawCabParameterActive As Integer = 0
    ''' <summary>
    ''' The corner and top/bottom/left/right highlight pairs share the same values: opaque red when
    ''' active and opaque light blue (110, 110, 255) when inactive.
    ''' </summary>
    Dim cabCornerColorActive As Color = Color.FromArgb(255, 255, 0, 0)
    Dim cabCornerColorInActive As Color = Color.FromArgb(255, 110, 110, 255)
    Dim cabTBLRColorActive As Color = Color.FromArgb(255, 255, 0, 0)
    Dim cabTBLRColorInActive As Color = Color.FromArgb(255, 110, 110, 255)
    ''' <summary>
    ''' The three-argument FromArgb overload always yields alpha 255, so these two area colours are
    ''' opaque just like the four-argument ones.
    ''' </summary>
    Dim cabAreaColorActive As Color = Color.FromArgb(0, 255, 0)
    Dim cabAreaColorInActive As Color = Color.FromArgb(110, 255, 110)
    Dim cabArrowColorActive As Color = Color.FromArgb(255, 0, 255, 0)
    Dim cabArrowTransparentColorActive As Color = Color.FromArgb(255, 0, 255, 0)
    Dim cabSmartclickTransparentColor As Color = Color.FromArgb(255, 0, 255, 0)
    Dim cabArrowDiameterActive As Integer = 111
    Dim cabArrowLengthActive As Integer = 200
    Dim cabErrorArrowDiameterActive As Integer = 111
    Dim cabErrorArrowLengthActive As Integer = 200
    Dim cabArrowColorInActive As Color = Color.FromArgb(255, 110, 255, 110)

    Dim cabConnectionColorActive As Color = Color.FromArgb(255, 255, 0, 0)
    ''' <summary>
    ''' The alpha of 0 makes the inactive connection colour fully transparent, while its active
    ''' counterpart is opaque red.
    ''' </summary>
    Dim cabConnectionColorInActive As Color = Color.FromArgb(0, 255, 0, 0)

    Dim cabInteriorAreaColorInActive As Color = Color.FromArgb(255, 255, 255, 0)
    Dim cabDimensionColor As Color = Color.FromArgb(255, 55, 55, 55)

    Dim model1Selectioncolor As Color = Color.FromArgb(255, 155, 255, 95)

    Dim textHeight As Integer = 100
    Dim textInteriorHeight As Integer = 33
    Dim ShowEdgeThickness As Boolean = False

    Public renderStateID As Integer = 0
    Public colorNoEdge As Color = Color.FromArgb(255, 0, 0, 0)
    Public colorEdge0mm As Color = Color.FromArgb(255, 255, 0, 155)
    Public colorEdge05mm As Color = Color.FromArgb(255, 255, 0, 0)
    Public colorEdge1mm As Color = Color.FromArgb(255, 0, 255, 0)
    Public colorEdge2mm As Color = Color.FromArgb(255, 0, 0, 255)
    Public colorEdge5mm As Color = Color.FromArgb(255, 0, 255, 255)
    Public colorEdge1mmWert As Double = 1

    Public partListStrAktuell As String = "100"
    Public partListForPoints As Boolean = False

    Dim idsInGrid As New List(Of String)

    ''' <summary>
    ''' Column layouts are semicolon-separated token lists, optionally followed by slash-separated
    ''' trailing fields. The two Corpora layouts match token for token except for one pair: 32;33
    ''' here and 70;71 in the variant below.
    ''' </summary>
    Public corporaExportStr As String = "0;53;1;2;3;4;5;18;19;20;21;15;9;6;12;27;25;46;47;-1:0;32;33;-1:0;-1:0;-1:0;-1:0;-1:0;57;58;59;60;16;10;7;13;17;11;8;14;-1:0;24;26;56;54"
    Public corporaExportStrNoDirCNC As String = "0;53;1;2;3;4;5;18;19;20;21;15;9;6;12;27;25;46;47;-1:0;70;71;-1:0;-1:0;-1:0;-1:0;-1:0;57;58;59;60;16;10;7;13;17;11;8;14;-1:0;24;26;56;54"
    ''' <summary>
    ''' The two layouts again differ only where 32 and 33 in the first become 70 and 71 in the
    ''' second.
    ''' </summary>
    Dim brararioOPTStr1 As String = "36;53;1;2;3;104;5;18;19;20;21;15;9;6;12;32;27;25;46;47;-1:000;33;35;17;16;11;10;8;7;14;13"
    Dim brararioOPTStr2 As String = "36;53;1;2;3;104;5;18;19;20;21;15;9;6;12;70;27;25;46;47;-1:000;71;35;17;16;11;10;8;7;14;13"
    ''' <summary>
    ''' Some tokens use the -1: form, with or without text after the colon. The token 70&amp;71
    ''' joins two entries with an ampersand, so a parser must handle both forms besides plain
    ''' numbers.
    ''' </summary>
    Dim schreinersBueroStr As String = "5;1;0;2;3;15;9;6;12;-1:;19;18;21;20;70&71;-1:;-1:;-1:;-1:;-1:;-1:;-1:/0/0/0/0"
    ''' <summary>
    ''' Counted before the first slash, this layout has 38 tokens, the same number as the 38 names
    ''' in TrivisoHeader below. Adding or removing a column therefore means editing both strings
    ''' together.
    ''' </summary>
    Dim TrivisoStr As String = "-1:;36;99;53;1;5;0;2;3;4;15;16;9;10;12;13;6;7;18;19;-1:;-1:0;-1:0;-1:0;-1:0;-1:2;-1:2;-1:2;-1:2;57;58;20;21;32;33;-1:;-1:;74/0/0/0/0"
    Dim TrivisoHeader As String = "Auftrag;Position;Pos.Bezeichnung;Baugruppe;Bezeichnung;Trägermaterial;Anzahl;Laenge;Breite;Dicke;Kante_V;Dicke_V;Kante_H;Dicke_H;Kante_L;Dicke_L;Kante_R;Dicke_R;Belag_I;Belag_A;Bemerkung;Typ_V;Typ_H;Typ_L;Typ_R;Ecke_OR;Ecke_RU;Ecke_UL;Ecke_LO;Dicke_BA;Dicke_BI;Oberfl_A;Oberfl_I;Barcode_A;Barcode_I;Bearb_Prozess;Multiplikator;Baugruppe_Unique_ID"
    Dim qoptStr As String = "46;47;104;0;-1:0;-1:0;-1:0;1;5;53;15;9;6;12;70;71;72;2;3/0/0/0/0"
    ''' <summary>
    ''' This string is identical to HHOSBitmusterStr. HHOSStr is the same list without the final
    ''' 103, so it has 27 tokens against 28.
    ''' </summary>
    Public HHOSBOXStr As String = "36;1;5;-1:1;0;46;47;2;3;56;15;16;9;10;6;7;12;13;19;18;32;33;34;24;25;26;27;103/0/0/0/0"
    Public HHOSStr As String = "36;1;5;-1:1;0;46;47;2;3;56;15;16;9;10;6;7;12;13;19;18;32;33;34;24;25;26;27/0/0/0/0"
    Public HHOSBitmusterStr As String = "36;1;5;-1:1;0;46;47;2;3;56;15;16;9;10;6;7;12;13;19;18;32;33;34;24;25;26;27;103/0/0/0/0"
    ''' <summary>
    ''' The 27 names here line up by count with the 27 tokens of HHOSStr. HHOSHeaderBitmuster adds
    ''' Bitmuster as a 28th name, matching the extra 103 token.
    ''' </summary>
    Public HHOSHeader As String = "ElemIdent;TeilBez;Mat;Optstat;Stueck;RohLaenge;RohBreite;FLaenge;FBreite;Drehbar;KaLiBez;KaLiRohdicke;KaReBez;KaReRohdicke;KaVoBez;KaVoRohdicke;KaHiBez;KaHiRohdicke;BelagI;BelagA;Info1;Info2;Info3;Info4;Info5;Info6;Info7"
    Public HHOSHeaderBitmuster As String = "ElemIdent;TeilBez;Mat;Optstat;Stueck;RohLaenge;RohBreite;FLaenge;FBreite;Drehbar;KaLiBez;KaLiRohdicke;KaReBez;KaReRohdicke;KaVoBez;KaVoRohdicke;KaHiBez;KaHiRohdicke;BelagI;BelagA;Info1;Info2;Info3;Info4;Info5;Info6;Info7;Bitmuster"
    Dim schnittprofitNestingStr As String = "1;5;2;3;4;36;56;6;12;15;9;100;48;27;25;31;70;71;72;18;19;20;21;97;98;99;0/0/0/0/0"
    Dim excelStuecklisteStr As String = "0;53;1;2;3;4;5;19;57;18;58;21;59;20;60;15;16;17;9;10;11;6;7;8;12;13;14;27;25;46;47;36;32;33;96;90;91;92;88;97;98;99;95/1/1/0/0"
    Dim MatSchemaStuecklisteStr As String = "0;105;1;5;6;9;12;15;18;19;20;21;36;37;8;11;14;17;38;39;40;41/0/0/0/0"
    Dim valmetraExportStr As String = "36;0;5;2;3;4;1;18;19;20;21;15;9;6;12;32;33;27;25/1/1/0/1"


    ''' <summary>
    ''' Both header-row indices start at -1, a value no real column position can take.
    ''' </summary>
    Dim headerRowIDTeil As Integer = -1
    Dim headerRowAnzahlTeil As Integer = -1
    Dim matFile As String = Application.StartupPath & "\optMat.ini"
    Dim addCharacterToCNC As String = ""
    Dim characterMatRotatable As String = ""
    Dim characterMatNotRotatable As String = ""

    ''' <summary>
    ''' Fixed column positions inside a grid row. Any code that reads these columns by index breaks
    ''' if the grid's column order changes.
    ''' </summary>
    Dim idColGroupID As Integer = 1
    Dim idColPartType As Integer = 12
    Dim idColPanel As Integer = 3
    Dim idColEdgeFront As Integer = 4
    Dim idColEdgeRight As Integer = 5
    Dim idColEdgeBack As Integer = 6
    Dim idColEdgeLeft As Integer = 7
    Dim idColVeneerO As Integer = 8
    Dim idColVeneerI As Integer = 9
    Dim idColSurfaceO As Integer = 10
    Dim idColSurfaceI As Integer = 11
    Dim save3DPathWorking As String = ""

    ''' <summary>
    ''' bibBasePath and bibPath start out identical, both under the program's start-up folder.
    ''' </summary>
    Public bibBasePath As String = Application.StartupPath & "\bib"
    Public checkOKBasePath As String = Application.StartupPath & "\checkOK"
    Public bibPath As String = Application.StartupPath & "\bib"
    Public matSchemaPath As String = Application.StartupPath & "\Materialschema"

    Dim openpCon As Boolean = True

    Dim ASCIISeparator As String = ";"

    Public objWorkDone As Boolean = True

    Dim mRow As Integer = 0
    Dim newpage As Boolean = True

    Dim useYellow As Boolean = False
    Dim useBrown As Boolean = False

    Dim xzBereichHDone As Boolean = False
    Dim xzBereichBDone As Boolean = False
    Dim yzBereichHDone As Boolean = False

    Public iniBeep As Integer = 0
    Public iniSelectRenderstate6 As Integer = 0

    Dim drawDXFRight As Boolean = False
    ''' <summary>
    ''' Both watchers are created together with the form, but no path or filter is set in the
    ''' constructor.
    ''' </summary>
    Private WithEvents FileSystemWatcher1 As New IO.FileSystemWatcher
    Private WithEvents FileSystemWatcherCabForm As New IO.FileSystemWatcher
    Dim stopWatchCabForm As Boolean = False

    Public fileChanged As Boolean = False

    Dim addGrobZuschnitt As Double = 40

    ''' <summary>
    ''' The snap distance is read from the INI file during field initialisation, which runs before
    ''' the constructor body. Val turns any non-numeric entry into 0.
    ''' </summary>
    Dim snapDist As Integer = Val(INI.Lesen("Display", "SnapArrow", iniTelteDex))


    Dim partTooLongInGrid As Boolean = False
    Public Sub New()
        ' This call is required by the designer.
        InitializeComponent()

        ' GetCommandLineArgs puts the executable path at index 0, so the first real argument is
        ' args(1).
        args = System.Environment.GetCommandLineArgs()

        ' Add any initialization after the InitializeComponent() call.


        If args.Length > 3 Then
            ' A fourth argument of nine characters starting with 000 is left alone. In every other
            ' case with more than three arguments, the tokens are treated as pieces of a file path
            ' that was split at spaces.
            If args(3).Length <> 9 Or Not (args(3).StartsWith("000")) Then


                ' Tokens from index 2 onward are appended to args(1) with single spaces until the
                ' first one ending in .TC3D, compared case-insensitively. For example, {exe,
                ' "C:\My", "Cab", "Design.tc3d", "x"} turns args(1) into "C:\My Cab Design.tc3d"
                ' and ignores "x". The later elements themselves are not removed.
                For i As Integer = 2 To args.Length - 1
                    If Not (args(i).ToUpper.EndsWith(".TC3D")) Then
                        args(1) = args(1) & " " & args(i)
                    Else
                        args(1) = args(1) & " " & args(i)
                        ' Setting i to the array length makes the following Next step past the
                        ' upper bound, so the loop stops right after the .TC3D token.
                        i = args.Length
                    End If
                Next
            End If
        End If
        If args.Length < 2 Then
            ' New String(2) has three elements, indices 0 to 2, all Nothing. This lets later code
            ' index args(1) and args(2) without a range error, even though the executable path at
            ' index 0 is dropped.
            args = New String(2) {}
        End If

        ' The INI value selects the theme directly: 1 for yellow, 2 for brown, 0 for neither. Any
        ' other value, including a missing entry, triggers the one-time question.
        If INI.Lesen("Display", "BaseColor2024", iniTelteDex) = "1" Then
            useYellow = True
        ElseIf INI.Lesen("Display", "BaseColor2024", iniTelteDex) = "2" Then
            useBrown = True
        ElseIf Not (INI.Lesen("Display", "BaseColor2024", iniTelteDex) = "0") Then
            Dim inputBaseColor As String = InputBox("Möchten Sie das neuen TelteDex-Design verwenden? (0=nein, 1=ja)" & vbNewLine & vbNewLine &
                                                    "Do you want to use TelteDex in the new design? (0=no, 1=yes)", "TelteDex 2024", "1", 50, 50)

            ' The answer is stored through Val, so non-numeric input is saved as 0 and the
            ' question is not asked again. An answer of 2 selects brown even though the prompt
            ' only offers 0 and 1.
            INI.Schreiben("Display", "BaseColor2024", Val(inputBaseColor), iniTelteDex)
            If Val(inputBaseColor) = 1 Then
                useYellow = True
            ElseIf Val(inputBaseColor) = 2 Then
                useBrown = True
            End If
        End If

        ' The defaults are a red base and a light gray canvas. Yellow and brown both replace the
        ' base with the same fixed colour; for example "165/154/132" splits into 165, 154 and 132.
        Dim metroColorParameters As DevComponents.DotNetBar.Metro.ColorTables.MetroColorGeneratorParameters
        metroColorParameters.BaseColor = Color.Red
        metroColorParameters.CanvasColor = Color.LightGray
        If useYellow Or useBrown Then
            Dim sides() As String = Split("165/154/132", "/")
            If sides.Length >= 3 Then
                metroColorParameters.BaseColor = Color.FromArgb(255, Int(Val(sides(0))), Int(Val(sides(1))), Int(Val(sides(2))))
            End If
        End If
        LabelX1.BackColor = Panel3.BackColor
        StyleManager1.MetroColorParameters = metroColorParameters


        ' Antialiasing and hardware acceleration are on unless their INI value is exactly "0", so
        ' a missing entry turns them on. DirectX, by contrast, is used only when its entry is
        ' exactly "1"; everything else falls back to OpenGL.
        If Not (INI.Lesen("Display", "Antialiasing", iniTelteDex) = "0") Then
            Model1.AskForAntiAliasing = True
        Else
            Model1.AskForAntiAliasing = False
        End If
        If Not (INI.Lesen("Display", "HWAcceleration", iniTelteDex) = "0") Then
            Model1.AskForHardwareAcceleration = True
        Else
            Model1.AskForHardwareAcceleration = False


        End If

        If (INI.Lesen("Display", "DirectX", iniTelteDex) = "1") Then
            Model1.Renderer = rendererType.DirectX
        Else
            Model1.Renderer = rendererType.OpenGL
        End If

        Model1.ActiveViewport.Background.TopColor = Color.LightGray
        Model1.ActiveViewport.Background.BottomColor = Color.DarkGray

        ' When the CanvasColor entry contains any text, the gray gradient becomes a flat fill. The
        ' fill uses the canvas colour set above, not the text stored in the INI file.
        If Not (INI.Lesen("Display", "CanvasColor", iniTelteDex) = "") Then

            Model1.ActiveViewport.Background.TopColor = metroColorParameters.CanvasColor
            Model1.ActiveViewport.Background.BottomColor = metroColorParameters.CanvasColor
        End If

        CheckBoxX4.BackColor = Color.DarkGray

        Model1.Unlock("YOUR-EYESHOT-LICENSE-KEY")
        justStarting = True

        ' The chosen theme is applied last, after the viewport is set up. Only one of the two
        ' flags can be true at this point, because each branch above sets at most one of them.
        If useYellow Then
            loadYellow()
        ElseIf useBrown Then
            loadBrown()
        End If
    End Sub


End Class
