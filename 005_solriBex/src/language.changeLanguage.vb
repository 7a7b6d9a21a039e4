Partial Public Class language

    ''' <summary>
    ''' Pushes every text of the given language object into the running interface, and into the
    ''' shared string globals that other code reads when it builds part names, list headers,
    ''' messages and help texts. The argument is first stored in globalVars.useLanguage. The method
    ''' then walks the main window's ribbon controls, the dialogs reached through their form names,
    ''' the part-display window and the radial-menu tooltips, setting each Text, Caption or Tooltip
    ''' from a matching member. It also refills several combo boxes, rebuilds the part-list header
    ''' array and its copy, composes help lines from texts set earlier in the same call, and finally
    ''' reads two values from the program's INI file. Several later groups read globals assigned by
    ''' earlier groups, and some controls are written twice and keep the later value, so the order
    ''' of the blocks matters.
    ''' </summary>
    Private Sub changeLanguage(newLanguage As language)


        ' Stored before any control is touched because a few assignments below, and the block near
        ' the end of the method, read their texts back through globalVars.useLanguage instead of
        ' newLanguage. If this line moved lower, those controls would show the previous language.
        ' Other code that reads globalVars.useLanguage sees the new object from this point on,
        ' even if a later assignment in this method throws and the rest of the interface is left
        ' half switched.
        globalVars.useLanguage = newLanguage
        ' layoutWaehlen is named without the newLanguage qualifier, unlike nearly every other
        ' source in this method. Its value therefore comes from whatever that name resolves to
        ' inside this class, not necessarily from the argument. The same holds for
        ' ButtonItem103_Aktualisieren further down, so a maintainer adding a language must check
        ' where these two names are filled.
        TelteDex2017.ComboBox2.Text = layoutWaehlen
        ' The list is emptied before refilling so that repeated language switches do not pile up
        ' copies of the seven material-scope entries. Clearing the items of a combo box also drops
        ' its current selection and leaves SelectedIndex at -1 until something selects an entry
        ' again.
        TelteDex2017.ComboBoxEx2.Items.Clear()
        ' Entries are added in a fixed order, so their indexes are the same in every language: 0
        ' is the whole part, 1 the material only, 2 all edges, then 3 to 6 the front, right, back
        ' and left edge. Reordering these Add calls changes which index each meaning receives.
        TelteDex2017.ComboBoxEx2.Items.Add(newLanguage.materialKomplett)
        TelteDex2017.ComboBoxEx2.Items.Add(newLanguage.materialMaterial)
        TelteDex2017.ComboBoxEx2.Items.Add(newLanguage.materialAlleKanten)
        TelteDex2017.ComboBoxEx2.Items.Add(newLanguage.materialKanteVorn)
        TelteDex2017.ComboBoxEx2.Items.Add(newLanguage.materialKanteRechts)
        TelteDex2017.ComboBoxEx2.Items.Add(newLanguage.materialKanteHinten)
        TelteDex2017.ComboBoxEx2.Items.Add(newLanguage.materialKanteLinks)

        ' These two read through globalVars.useLanguage, which holds the new language only because
        ' of the assignment at the top of the method, so they must stay below it.
        TelteDex2017.CheckBoxItem109.Text = globalVars.useLanguage.nameAnLRAusrichten
        TelteDex2017.CheckBoxItem111.Text = globalVars.useLanguage.nameDurchgangsverbinderLanguage
        ' The application button and the main tab captions pass through UCase, so they always show
        ' in upper case whatever casing the language file uses. UCase follows the current
        ' culture's casing rules; a caption stored as "Front" is shown as "FRONT".
        TelteDex2017.MetroAppButton1.Text = UCase(newLanguage.MetroAPPButton1_Datei)
        TelteDex2017.MetroTabItem7.Text = UCase(newLanguage.MetroTabItem7_Raum)
        TelteDex2017.MetroTabItem1.Text = UCase(newLanguage.MetroTabItem1_Schrank)
        TelteDex2017.MetroTabItem4.Text = UCase(newLanguage.MetroTabItem4_Aufteilung)
        TelteDex2017.MetroTabItem3.Text = UCase(newLanguage.MetroTabItem3_Innen)
        TelteDex2017.MetroTabItem2.Text = UCase(newLanguage.MetroTabItem2_Front)
        TelteDex2017.MetroTabItem5.Text = UCase(newLanguage.MetroTabItem5_Form)
        TelteDex2017.MetroTabItem6.Text = UCase(newLanguage.MetroTabItem6_Material)
        ' The help tab has no caption member of its own and reuses the help button's text,
        ' upper-cased here. ButtonItem139 further down shows the same member in its original
        ' casing, so editing that one member changes both.
        TelteDex2017.MetroTabItem8.Text = UCase(newLanguage.ButtonItem139_Hilfe)
        ' File-menu commands take their texts exactly as stored in the language object, with no
        ' case change, in contrast to the tab captions just above.
        TelteDex2017.ButtonNew.Text = newLanguage.ButtonNew_Neu
        TelteDex2017.ButtonItem9.Text = newLanguage.ButtonItem9_ProjektLaden
        TelteDex2017.ButtonItem47.Text = newLanguage.ButtonItem47_ProjektSpeichern
        TelteDex2017.ButtonItem157.Text = newLanguage.ButtonItem157_SchrankLaden
        TelteDex2017.ButtonItem99.Text = newLanguage.ButtonItem99_SchrankSpeichern
        TelteDex2017.ButtonItem198.Text = newLanguage.ButtonItem198_StandardSpeichern
        TelteDex2017.ButtonItem199.Text = newLanguage.ButtonItem199_Rueckladen
        TelteDex2017.ButtonItem227.Text = newLanguage.ButtonItem227_Export2D
        ' ButtonItem292 takes CAD_Start, whose member name does not follow the ButtonItemNNN_
        ' pattern of its neighbours. In this method a control and its text are linked only by
        ' these assignments, so renaming or replacing a control means changing its line here as
        ' well.
        TelteDex2017.ButtonItem292.Text = newLanguage.CAD_Start
        TelteDex2017.ButtonItem3.Text = newLanguage.ButtonItem3_Export3D
        TelteDex2017.ButtonImportAPP.Text = newLanguage.ButtonImportAPP_ImportAPP
        TelteDex2017.ButtonItem75.Text = newLanguage.ButtonItem75_ImportOBJ
        TelteDex2017.ButtonItem100.Text = newLanguage.ButtonItem100_Screenshot
        TelteDex2017.ButtonItem178.Text = newLanguage.ButtonItem178_Drucken
        TelteDex2017.ButtonItem210.Text = newLanguage.ButtonItem210_Lizenzen
        ' The three view buttons and the views menu each get their own member, so front, top and
        ' side views can be worded independently per language.
        TelteDex2017.ButtonItem228.Text = newLanguage.AnsichtFront
        TelteDex2017.ButtonItem229.Text = newLanguage.AnsichtTop
        TelteDex2017.ButtonItem148.Text = newLanguage.AnsichtSeite
        TelteDex2017.ButtonItem149.Text = newLanguage.Ansichten
        ' CheckBoxItem37 borrows the message text used for drillings, and CheckBoxItem56 and
        ' CheckBoxItem63 both show the room button's text. Several controls therefore share one
        ' member, and editing that member changes all of them at once.
        TelteDex2017.CheckBoxItem37.Text = newLanguage.MessageBohrungenLanguage
        TelteDex2017.CheckBoxItem56.Text = newLanguage.ButtonItem137_Raum
        TelteDex2017.CheckBoxItem62.Text = newLanguage.AnsichtBemassung
        TelteDex2017.CheckBoxItem63.Text = newLanguage.ButtonItem137_Raum

        TelteDex2017.ButtonItem137.Text = newLanguage.ButtonItem137_Raum

        ' TextBoxItem captions are the labels shown beside the ribbon input fields. The three room
        ' dimension inputs each have their own member, so their wording can differ between
        ' languages even where the meaning is close.
        TelteDex2017.TextBoxItem39.Caption = newLanguage.TextboxItem39_Breite
        TelteDex2017.TextBoxItem40.Caption = newLanguage.TextboxItem40_Breite
        TelteDex2017.TextBoxItem41.Caption = newLanguage.TextboxItem41_Breite
        ' Each hide option for ceiling, floor and the three walls has its own member; the order of
        ' these assignments has no effect on the result.
        TelteDex2017.CheckBoxItem10.Text = newLanguage.CheckboxItem10_DeckeAusblenden
        TelteDex2017.CheckBoxItem11.Text = newLanguage.CheckboxItem11_FussbodenAusblenden
        TelteDex2017.CheckBoxItem12.Text = newLanguage.CheckboxItem12_WandLinksAusblenden
        TelteDex2017.CheckBoxItem13.Text = newLanguage.CheckboxItem13_WandMitteAusblenden
        TelteDex2017.CheckBoxItem14.Text = newLanguage.CheckboxItem14_WandRechtsAusblenden


        ' CheckBoxItem45 and CheckBoxItem43 both take the cut-out calculation text, so the two
        ' checkboxes always read the same.
        TelteDex2017.CheckBoxItem44.Text = newLanguage.nameSockelleiste
        TelteDex2017.CheckBoxItem45.Text = newLanguage.auschnittBerechnen
        TelteDex2017.CheckBoxItem43.Text = newLanguage.auschnittBerechnen

        ' TextBoxItem90 borrows a window-height member and TextBoxItem91 the thickness label of
        ' the article form, so these captions change whenever those other texts are edited.
        TelteDex2017.TextBoxItem90.Caption = newLanguage.TextboxItem46_Hoehe
        TelteDex2017.TextBoxItem91.Caption = newLanguage.ArtikelFormDickeLanguage
        TelteDex2017.ButtonItem244.Text = newLanguage.nameSteckdose
        TelteDex2017.ButtonItem181.Text = newLanguage.ButtonItem181_Fenster

        ' First window group: width, height, distance left and distance bottom, each from its own
        ' member.
        TelteDex2017.TextBoxItem44.Caption = newLanguage.TextboxItem44_Breite
        TelteDex2017.TextBoxItem48.Caption = newLanguage.TextboxItem48_Hoehe
        TelteDex2017.TextBoxItem43.Caption = newLanguage.TextboxItem43_AbstandLinks
        TelteDex2017.TextBoxItem45.Caption = newLanguage.TextboxItem45_AbstandUnten

        TelteDex2017.ButtonItem140.Text = newLanguage.ButtonItem140_Fenster

        ' Second window group; unlike the first it has no distance-bottom caption to set.
        TelteDex2017.TextBoxItem42.Caption = newLanguage.TextboxItem42_Breite
        TelteDex2017.TextBoxItem46.Caption = newLanguage.TextboxItem46_Hoehe
        TelteDex2017.TextBoxItem47.Caption = newLanguage.TextboxItem47_AbstandLinks

        ' ButtonItem191 and ButtonItem192 both show the wall-projection text.
        TelteDex2017.ButtonItem191.Text = newLanguage.ButtonItem191_Mauervorsprung
        TelteDex2017.ButtonItem192.Text = newLanguage.ButtonItem191_Mauervorsprung

        ' The wall-projection inputs add a depth caption to the width, height and two distances
        ' used by the windows.
        TelteDex2017.TextBoxItem49.Caption = newLanguage.TextboxItem49_Breite
        TelteDex2017.TextBoxItem51.Caption = newLanguage.TextboxItem51_Hoehe
        TelteDex2017.TextBoxItem53.Caption = newLanguage.TextboxItem53_Tiefe
        TelteDex2017.TextBoxItem54.Caption = newLanguage.TextboxItem54_AbstandLinks
        TelteDex2017.TextBoxItem55.Caption = newLanguage.TextboxItem55_AbstandUnten


        TelteDex2017.CheckBoxItem15.Text = newLanguage.CheckboxItem15_Verblenden
        TelteDex2017.ButtonItem237.Text = newLanguage.ButtonItem237_Poster
        ' The poster inputs reuse the same four members as the first window group above, so both
        ' groups always show identical captions.
        TelteDex2017.TextBoxItem77.Caption = newLanguage.TextboxItem44_Breite
        TelteDex2017.TextBoxItem78.Caption = newLanguage.TextboxItem48_Hoehe
        TelteDex2017.TextBoxItem79.Caption = newLanguage.TextboxItem43_AbstandLinks
        TelteDex2017.TextBoxItem80.Caption = newLanguage.TextboxItem45_AbstandUnten

        ' ButtonItem139 gets the help text in its stored casing, while the help tab above shows it
        ' upper-cased.
        TelteDex2017.ButtonItem139.Text = newLanguage.ButtonItem139_Hilfe
        TelteDex2017.ButtonItem65.Text = newLanguage.ButtonItem65_Schrank


        ' Cabinet tab. ButtonItem86, ButtonItem179 and ButtonItem183 below all take the top-trim
        ' text, so three buttons in different places read the same.
        TelteDex2017.ButtonItem107.Text = newLanguage.ButtonItem107_RW
        TelteDex2017.ButtonItem54.Text = newLanguage.ButtonItem54_Sockel
        TelteDex2017.ButtonItem86.Text = newLanguage.ButtonItem86_BlendeOben
        TelteDex2017.ButtonItem179.Text = newLanguage.ButtonItem86_BlendeOben
        TelteDex2017.ButtonItem183.Text = newLanguage.ButtonItem86_BlendeOben
        TelteDex2017.ButtonItem102.Text = newLanguage.ButtonItem102_Hilfe
        ' Width, height and depth captions for the cabinet inputs; TextboxItem1_Breite is reused
        ' by many later width fields as well.
        TelteDex2017.TextBoxItem1.Caption = newLanguage.TextboxItem1_Breite
        TelteDex2017.TextBoxItem2.Caption = newLanguage.TextboxItem2_Hoehe
        TelteDex2017.TextBoxItem3.Caption = newLanguage.TextboxItem3_Tiefe

        ' The cabinet position captions reuse the settings-dialog distance texts, so the ribbon
        ' and the cabinet settings dialog use the same words for left, bottom and back distance.
        TelteDex2017.TextBoxItem106.Caption = newLanguage.SettingsCabinetText_AbstLinks
        TelteDex2017.TextBoxItem107.Caption = newLanguage.SettingsCabinetText_Abstunten
        TelteDex2017.TextBoxItem108.Caption = newLanguage.SettingsCabinetText_AbstHinten
        ' ButtonItem84_Settings is the shared settings text. More than twenty buttons across the
        ' tabs below take it, as do several radial-menu tooltips, so its wording has to fit every
        ' one of those places.
        TelteDex2017.ButtonItem84.Text = newLanguage.ButtonItem84_Settings
        ' LabelItem8_Verbinder is the shared connector label; about ten ribbon labels below and
        ' three combo-box tooltips near the end reuse it.
        TelteDex2017.LabelItem8.Text = newLanguage.LabelItem8_Verbinder
        TelteDex2017.LabelItem27.Text = newLanguage.LabelItem27_Dachschraege
        TelteDex2017.LabelItem28.Text = newLanguage.gehrung

        TelteDex2017.CheckBoxItem1.Text = newLanguage.CheckboxItem1_Kantenautomatik

        ' Traverse controls: the traverse button, the front and back buttons, then three options
        ' per side for horizontal, vertical and removed.
        TelteDex2017.ButtonItem103.Text = newLanguage.ButtonItem103_Traverse
        TelteDex2017.ButtonItem134.Text = newLanguage.ButtonItem134_Vorn
        TelteDex2017.ButtonItem136.Text = newLanguage.ButtonItem136_Hinten
        TelteDex2017.CheckBoxItem4.Text = newLanguage.CheckboxItem4_TraverseVornHorizontal
        TelteDex2017.CheckBoxItem5.Text = newLanguage.CheckboxItem5_TraverseVornVertikal
        TelteDex2017.CheckBoxItem6.Text = newLanguage.CheckboxItem6_TraverseVornEntfernen
        TelteDex2017.CheckBoxItem7.Text = newLanguage.CheckboxItem7_TraverseHintenHorizontal
        TelteDex2017.CheckBoxItem8.Text = newLanguage.CheckboxItem8_TraverseHintenVertikal
        TelteDex2017.CheckBoxItem9.Text = newLanguage.CheckboxItem9_TraverseHintenEntfernen
        ' Both traverse width inputs reuse the cabinet width caption rather than a
        ' traverse-specific member.
        TelteDex2017.TextBoxItem37.Caption = newLanguage.TextboxItem1_Breite
        TelteDex2017.TextBoxItem38.Caption = newLanguage.TextboxItem1_Breite


        TelteDex2017.ButtonItem51.Text = newLanguage.ButtonItem84_Settings
        ' ButtonItem135_AlleSchraenke is the shared all-cabinets text; many buttons below take it,
        ' including seven consecutive buttons in the hole-row group.
        TelteDex2017.ButtonItem135.Text = newLanguage.ButtonItem135_AlleSchraenke
        TelteDex2017.CheckBoxItem49.Text = newLanguage.VerbinderVorRW
        TelteDex2017.LabelItem23.Text = newLanguage.aktuellerSchrank
        TelteDex2017.LabelItem22.Text = newLanguage.naechsterSchrank


        ' Back-panel group: buttons for no back panel, groove, rebate, flat and connector, each
        ' followed by the captions of the inputs that belong to it.
        TelteDex2017.LabelItem26.Text = newLanguage.LabelItem8_Verbinder
        TelteDex2017.ButtonItem108.Text = newLanguage.ButtonItem108_keineRW
        TelteDex2017.ButtonItem109.Text = newLanguage.ButtonItem109_Nut
        TelteDex2017.TextBoxItem11.Caption = newLanguage.TextboxItem11_Nuttiefe
        TelteDex2017.TextBoxItem19.Caption = newLanguage.TextboxItem19_AbstandHinten
        TelteDex2017.ButtonItem110.Text = newLanguage.ButtonItem110_Falz
        TelteDex2017.TextBoxItem27.Caption = newLanguage.TextboxItem27_Falztiefe
        TelteDex2017.TextBoxItem28.Caption = newLanguage.TextboxItem28_Falzbreite
        TelteDex2017.ButtonItem104.Text = newLanguage.ButtonItem104_Stumpf
        TelteDex2017.TextBoxItem29.Caption = newLanguage.TextboxItem29_AbstandSeitlich
        TelteDex2017.TextBoxItem113.Caption = newLanguage.TextboxItem113_MaxNutbreite
        TelteDex2017.ButtonItem111.Text = newLanguage.ButtonItem111_Verbinder
        ' TextBoxItem30 reuses the groove group's distance-back member, so the connector and
        ' groove inputs share that caption.
        TelteDex2017.TextBoxItem30.Caption = newLanguage.TextboxItem19_AbstandHinten
        TelteDex2017.ButtonItem105.Text = newLanguage.ButtonItem105_FalzNutAufMS
        TelteDex2017.TextBoxItem9.Caption = newLanguage.TextboxItem9_Teilungstiefe
        TelteDex2017.CheckBoxItem2.Text = newLanguage.CheckboxItem2_BodenObenAnRW
        TelteDex2017.CheckBoxItem3.Text = newLanguage.CheckboxItem3_BodenUntenAnRW
        TelteDex2017.ButtonItem113.Text = newLanguage.ButtonItem84_Settings
        TelteDex2017.LabelItem9.Text = newLanguage.LabelItem8_Verbinder
        TelteDex2017.ButtonItem125.Text = newLanguage.ButtonItem84_Settings
        TelteDex2017.ButtonItem138.Text = newLanguage.ButtonItem135_AlleSchraenke
        ' Hanging-cabinet label in the connector area.
        TelteDex2017.LabelItem19.Text = newLanguage.LabelItem19_Haengeschrank


        TelteDex2017.TextBoxItem104.Caption = newLanguage.minRestdickeMS
        TelteDex2017.ButtonItem261.Text = newLanguage.nameSichtRueckwandLanguage

        ' Front overlap captions; the same four members return in several groups below, for every
        ' element type that has overlaps on four sides.
        TelteDex2017.TextBoxItem109.Caption = newLanguage.SettingsFrontText_UeberstandLinks
        TelteDex2017.TextBoxItem110.Caption = newLanguage.SettingsFrontText_UeberstandRechts
        TelteDex2017.TextBoxItem111.Caption = newLanguage.SettingsFrontText_UeberstandOben
        TelteDex2017.TextBoxItem112.Caption = newLanguage.SettingsFrontText_UeberstandUnten
        TelteDex2017.ButtonItem55.Text = newLanguage.ButtonItem55_Sockel
        TelteDex2017.ButtonItem56.Text = newLanguage.ButtonItem56_ZwischenSeiten
        ' CheckBoxItem20 and CheckBoxItem21 are written again a few lines below from the same
        ' members, so the value they end up with is the same either way.
        TelteDex2017.CheckBoxItem20.Text = newLanguage.treeviewFrontLanguage
        TelteDex2017.CheckBoxItem21.Text = newLanguage.treeviewBackLanguage
        TelteDex2017.ButtonItem57.Text = newLanguage.ButtonItem57_UnterKorpus
        TelteDex2017.CheckBoxItem24.Text = newLanguage.treeviewLeftLanguage
        TelteDex2017.CheckBoxItem25.Text = newLanguage.treeviewRightLanguage
        TelteDex2017.CheckBoxItem48.Text = newLanguage.ButtonItem67_Blende
        TelteDex2017.CheckBoxItem20.Text = newLanguage.treeviewFrontLanguage
        TelteDex2017.CheckBoxItem21.Text = newLanguage.treeviewBackLanguage
        TelteDex2017.CheckBoxItem22.Text = newLanguage.treeviewFrontLanguage
        TelteDex2017.CheckBoxItem23.Text = newLanguage.treeviewBackLanguage
        ' Plinth types: frame and panel, followed by the height and setback captions of the plinth
        ' inputs.
        TelteDex2017.ButtonItem122.Text = newLanguage.ButtonItem122_Gestell
        TelteDex2017.ButtonItem123.Text = newLanguage.ButtonItem123_Platte
        TelteDex2017.TextBoxItem21.Caption = newLanguage.TextboxItem21_Hoehe
        TelteDex2017.TextBoxItem23.Caption = newLanguage.TextboxItem23_Ruecksprung
        TelteDex2017.ButtonItem114.Text = newLanguage.ButtonItem84_Settings
        TelteDex2017.LabelItem11.Text = newLanguage.LabelItem8_Verbinder
        TelteDex2017.ButtonItem153.Text = newLanguage.ButtonItem84_Settings
        ' CheckBoxItem28 and LabelItem46 share the plinth-feet text.
        TelteDex2017.CheckBoxItem28.Text = newLanguage.CheckBoxX28_Sockelfuesse
        TelteDex2017.LabelItem46.Text = newLanguage.CheckBoxX28_Sockelfuesse
        TelteDex2017.ButtonItem141.Text = newLanguage.ButtonItem135_AlleSchraenke
        TelteDex2017.CheckBoxItem53.Text = newLanguage.ButtonItem67_Blende
        TelteDex2017.CheckBoxItem54.Text = newLanguage.fussUnterMS
        ' Three buttons in different groups take the second top-trim text,
        ' ButtonItem89_BlendeOben, which is a separate member from ButtonItem86_BlendeOben above.
        TelteDex2017.ButtonItem89.Text = newLanguage.ButtonItem89_BlendeOben
        TelteDex2017.ButtonItem180.Text = newLanguage.ButtonItem89_BlendeOben
        TelteDex2017.ButtonItem189.Text = newLanguage.ButtonItem89_BlendeOben
        TelteDex2017.ButtonItem90.Text = newLanguage.ButtonItem90_ZwischenSeiten
        TelteDex2017.CheckBoxItem35.Text = newLanguage.treeviewFrontLanguage
        TelteDex2017.CheckBoxItem36.Text = newLanguage.treeviewBackLanguage
        TelteDex2017.ButtonItem91.Text = newLanguage.ButtonItem91_AufKorpus
        TelteDex2017.CheckBoxItem31.Text = newLanguage.treeviewFrontLanguage
        TelteDex2017.CheckBoxItem32.Text = newLanguage.treeviewBackLanguage
        TelteDex2017.CheckBoxItem33.Text = newLanguage.treeviewLeftLanguage
        TelteDex2017.CheckBoxItem34.Text = newLanguage.treeviewRightLanguage
        ' Worktop and panel buttons; ButtonItem182 and ButtonItem190 share one member.
        TelteDex2017.ButtonItem124.Text = newLanguage.ButtonItem124_Platte
        TelteDex2017.ButtonItem182.Text = newLanguage.ButtonItem182_Platte
        TelteDex2017.ButtonItem190.Text = newLanguage.ButtonItem182_Platte

        TelteDex2017.TextBoxItem22.Caption = newLanguage.TextboxItem22_Hoehe
        TelteDex2017.TextBoxItem24.Caption = newLanguage.TextboxItem24_Ruecksprung
        TelteDex2017.ButtonItem112.Text = newLanguage.ButtonItem84_Settings
        TelteDex2017.LabelItem10.Text = newLanguage.LabelItem8_Verbinder
        TelteDex2017.ButtonItem154.Text = newLanguage.ButtonItem84_Settings
        TelteDex2017.ButtonItem144.Text = newLanguage.ButtonItem135_AlleSchraenke
        ' These two buttons take the left and right texts of the tree-view set rather than
        ' ribbon-specific members.
        TelteDex2017.ButtonItem184.Text = newLanguage.treeviewLeftLanguage
        TelteDex2017.ButtonItem193.Text = newLanguage.treeviewRightLanguage

        ' Front-flush, trim-on-plinth, mitre, trim-to-ceiling and split-panel options for the
        ' trims.
        TelteDex2017.CheckBoxItem17.Text = newLanguage.CheckBoxX17_Frontbuendig
        TelteDex2017.CheckBoxItem18.Text = newLanguage.TrimOnPlinthLanguage
        TelteDex2017.CheckBoxItem19.Text = newLanguage.TrimOnPlinthLanguage
        TelteDex2017.CheckBoxItem55.Text = newLanguage.gehrung
        TelteDex2017.CheckBoxItem47.Text = newLanguage.blendeAnDecke
        ' CheckBoxItem18 and CheckBoxItem19 were given the trim-on-plinth text a few lines up;
        ' these assignments replace it, so what the user sees is blendeAufSockel. Removing these
        ' two lines would bring the earlier text back.
        TelteDex2017.CheckBoxItem18.Text = newLanguage.blendeAufSockel
        TelteDex2017.CheckBoxItem19.Text = newLanguage.blendeAufSockel
        TelteDex2017.CheckBoxItem61.Text = newLanguage.checkboxItem61PlatteTeilen
        TelteDex2017.CheckBoxItem100.Text = newLanguage.ButtonItem136_Hinten
        TelteDex2017.CheckBoxItem101.Text = newLanguage.ButtonItem136_Hinten

        ' Composed caption: the hinge Z-shift label followed by the intermediate-shelf name in
        ' brackets. With "Move Z" and "Middle shelf" the caption reads "Move Z (Middle shelf)";
        ' the space and brackets are fixed here and are not taken from the language.
        TelteDex2017.TextBoxItem134.Caption = newLanguage.SettingsFrontText_HingeMoveZ & " (" & newLanguage.nameZwischenBodenLanguage & ")"
        ' Overlap captions for front, back, left and right of one element; the next groups repeat
        ' the same members for other elements.
        TelteDex2017.TextBoxItem33.Caption = newLanguage.SettingsCabinetText_UeberstandVorn
        TelteDex2017.TextBoxItem34.Caption = newLanguage.SettingsCabinetText_UeberstandHinten
        TelteDex2017.TextBoxItem35.Caption = newLanguage.SettingsFrontText_UeberstandLinks
        TelteDex2017.TextBoxItem36.Caption = newLanguage.SettingsFrontText_UeberstandRechts
        TelteDex2017.TextBoxItem58.Caption = newLanguage.SettingsCabinetText_UeberstandVorn
        TelteDex2017.TextBoxItem59.Caption = newLanguage.SettingsCabinetText_UeberstandHinten
        TelteDex2017.TextBoxItem60.Caption = newLanguage.SettingsFrontText_UeberstandOben
        TelteDex2017.TextBoxItem61.Caption = newLanguage.SettingsFrontText_UeberstandUnten
        TelteDex2017.TextBoxItem62.Caption = newLanguage.TextboxItem1_Breite
        TelteDex2017.TextBoxItem63.Caption = newLanguage.TextboxItem23_Ruecksprung

        TelteDex2017.ButtonItem187.Text = newLanguage.ButtonItem135_AlleSchraenke

        TelteDex2017.TextBoxItem64.Caption = newLanguage.SettingsCabinetText_UeberstandVorn
        TelteDex2017.TextBoxItem65.Caption = newLanguage.SettingsCabinetText_UeberstandHinten
        TelteDex2017.TextBoxItem66.Caption = newLanguage.SettingsFrontText_UeberstandOben
        TelteDex2017.TextBoxItem67.Caption = newLanguage.SettingsFrontText_UeberstandUnten
        TelteDex2017.TextBoxItem68.Caption = newLanguage.TextboxItem1_Breite
        TelteDex2017.TextBoxItem69.Caption = newLanguage.TextboxItem23_Ruecksprung

        TelteDex2017.ButtonItem196.Text = newLanguage.ButtonItem135_AlleSchraenke
        ' Four groups follow with the same four overlap captions each, one group per element type
        ' on the ribbon.
        TelteDex2017.TextBoxItem122.Caption = newLanguage.SettingsFrontText_UeberstandLinks
        TelteDex2017.TextBoxItem123.Caption = newLanguage.SettingsFrontText_UeberstandRechts
        TelteDex2017.TextBoxItem124.Caption = newLanguage.SettingsFrontText_UeberstandOben
        TelteDex2017.TextBoxItem125.Caption = newLanguage.SettingsFrontText_UeberstandUnten

        TelteDex2017.TextBoxItem114.Caption = newLanguage.SettingsFrontText_UeberstandLinks
        TelteDex2017.TextBoxItem115.Caption = newLanguage.SettingsFrontText_UeberstandRechts
        TelteDex2017.TextBoxItem116.Caption = newLanguage.SettingsFrontText_UeberstandOben
        TelteDex2017.TextBoxItem117.Caption = newLanguage.SettingsFrontText_UeberstandUnten
        TelteDex2017.TextBoxItem118.Caption = newLanguage.SettingsFrontText_UeberstandLinks
        TelteDex2017.TextBoxItem119.Caption = newLanguage.SettingsFrontText_UeberstandRechts
        TelteDex2017.TextBoxItem120.Caption = newLanguage.SettingsFrontText_UeberstandOben
        TelteDex2017.TextBoxItem121.Caption = newLanguage.SettingsFrontText_UeberstandUnten

        ' Divisions tab: middle side and intermediate shelf, the automatic-division option with
        ' its maximum-distance and minimum-height labels, and the drilling button.
        TelteDex2017.ButtonItem73.Text = newLanguage.ButtonItem73_Mittelseite
        TelteDex2017.ButtonItem81.Text = newLanguage.ButtonItem81_Zwischenboden
        TelteDex2017.CheckBoxItem16.Text = newLanguage.AufteilungAutomatisch
        TelteDex2017.LabelItem14.Text = newLanguage.AufteilungMaxAbstand
        TelteDex2017.LabelItem15.Text = newLanguage.AufteilungMinHoehe
        TelteDex2017.ButtonItem240.Text = newLanguage.ButtonItem240_Bohrungen
        TelteDex2017.ButtonItem14.Text = newLanguage.ButtonItem102_Hilfe
        ' Single and double middle side, the carcass option, and the three ways a middle side can
        ' pass through top, bottom or bottom and plinth.
        TelteDex2017.ButtonItem95.Text = newLanguage.ButtonItem95_Einfach
        TelteDex2017.ButtonItem74.Text = newLanguage.ButtonItem74_Doppelt
        TelteDex2017.ButtonItem93.Text = newLanguage.ButtonItem93_Korpus
        TelteDex2017.ButtonItem66.Text = newLanguage.ButtonItem66_DurchOben
        TelteDex2017.ButtonItem85.Text = newLanguage.ButtonItem85_DurchUnten
        TelteDex2017.ButtonItem92.Text = newLanguage.ButtonItem92_DurchBodenSockel
        TelteDex2017.ButtonItem106.Text = newLanguage.ButtonItem84_Settings
        TelteDex2017.LabelItem1.Text = newLanguage.LabelItem8_Verbinder
        TelteDex2017.ButtonItem52.Text = newLanguage.ButtonItem84_Settings
        TelteDex2017.ButtonItem147.Text = newLanguage.ButtonItem135_AlleSchraenke
        TelteDex2017.ButtonItem53.Text = newLanguage.ButtonItem84_Settings
        TelteDex2017.LabelItem3.Text = newLanguage.LabelItem8_Verbinder
        TelteDex2017.ButtonItem127.Text = newLanguage.ButtonItem84_Settings
        TelteDex2017.ButtonItem150.Text = newLanguage.ButtonItem135_AlleSchraenke

        ' Interior tab: shelf, interior drawer, cloth rail and its help button.
        TelteDex2017.ButtonItem4.Text = newLanguage.ButtonItem4_Fachboden
        TelteDex2017.ButtonItem8.Text = newLanguage.ButtonItem8_Innenschubkasten
        TelteDex2017.ButtonItem15.Text = newLanguage.ButtonItem15_Kleiderstange
        TelteDex2017.ButtonItem16.Text = newLanguage.ButtonItem102_Hilfe

        ' The four side options reuse the tree-view direction texts; the trailing comments give
        ' the German wording of those texts.
        TelteDex2017.CheckBoxItem117.Text = newLanguage.treeviewTopLanguage '"Oben"
        TelteDex2017.CheckBoxItem115.Text = newLanguage.treeviewLeftLanguage ' "Links"
        TelteDex2017.CheckBoxItem116.Text = newLanguage.treeviewRightLanguage ' "Rechts"
        TelteDex2017.CheckBoxItem118.Text = newLanguage.treeviewBottomLanguage ' "Unten"

        ' Caption set for the interior element using hole-row distance, width and depth texts.
        TelteDex2017.TextBoxItem137.Caption = newLanguage.SettingsCabinetText_RoHDistFront
        TelteDex2017.TextBoxItem138.Caption = newLanguage.TextboxItem1_Breite
        TelteDex2017.TextBoxItem139.Caption = newLanguage.TextboxItem20_Tiefe

        ' TextBoxItem140 and TextBoxItem141 both show the hole-row distance-top text.
        TelteDex2017.TextBoxItem140.Caption = newLanguage.SettingsCabinetText_RoHDistTop
        TelteDex2017.TextBoxItem141.Caption = newLanguage.SettingsCabinetText_RoHDistTop

        ' Hole-row controls: row, continuous, group and the count caption.
        TelteDex2017.ButtonItem6.Text = newLanguage.ButtonItem6_Lochreihe
        TelteDex2017.ButtonItem7.Text = newLanguage.ButtonItem7_Durchgehend
        TelteDex2017.ButtonItem83.Text = newLanguage.ButtonItem83_Lochgruppe
        TelteDex2017.TextBoxItem4.Caption = newLanguage.TextboxItem4_Anzahl
        TelteDex2017.ButtonItem96.Text = newLanguage.ButtonItem84_Settings
        TelteDex2017.LabelItem7.Text = newLanguage.LabelItem8_Verbinder
        TelteDex2017.ButtonItem128.Text = newLanguage.ButtonItem84_Settings
        TelteDex2017.ButtonItem146.Text = newLanguage.ButtonItem135_AlleSchraenke
        ' Seven consecutive buttons all take the all-cabinets text.
        TelteDex2017.ButtonItem253.Text = newLanguage.ButtonItem135_AlleSchraenke
        TelteDex2017.ButtonItem254.Text = newLanguage.ButtonItem135_AlleSchraenke
        TelteDex2017.ButtonItem255.Text = newLanguage.ButtonItem135_AlleSchraenke
        TelteDex2017.ButtonItem256.Text = newLanguage.ButtonItem135_AlleSchraenke
        TelteDex2017.ButtonItem257.Text = newLanguage.ButtonItem135_AlleSchraenke
        TelteDex2017.ButtonItem258.Text = newLanguage.ButtonItem135_AlleSchraenke
        TelteDex2017.ButtonItem259.Text = newLanguage.ButtonItem135_AlleSchraenke

        TelteDex2017.TextBoxItem7.Caption = newLanguage.TextboxItem7_Hoehe

        TelteDex2017.TextBoxItem70.Caption = newLanguage.SettingsCabinetText_RoHDistBottom
        TelteDex2017.TextBoxItem73.Caption = newLanguage.SettingsCabinetText_RoHDistTop

        ' LabelItem6_Beschlag is the shared fittings label, used by several front and interior
        ' groups below.
        TelteDex2017.ButtonItem97.Text = newLanguage.ButtonItem84_Settings
        TelteDex2017.LabelItem6.Text = newLanguage.LabelItem6_Beschlag
        TelteDex2017.ButtonItem129.Text = newLanguage.ButtonItem84_Settings
        TelteDex2017.LabelItem24.Text = newLanguage.LabelItem8_Verbinder
        TelteDex2017.ButtonItem251.Text = newLanguage.ButtonItem84_Settings
        ' The cloth-rail button takes nameClothRailLanguage, the same member that feeds the
        ' nameClothRail part-name global further down.
        TelteDex2017.ButtonItem156.Text = newLanguage.nameClothRailLanguage

        ' Sub-shelf and clothes-lift buttons.
        TelteDex2017.ButtonItem49.Text = newLanguage.ButtonItem49_UnterFachboden
        TelteDex2017.ButtonItem50.Text = newLanguage.ButtonItem50_KleiderLift

        TelteDex2017.TextBoxItem71.Caption = newLanguage.SettingsCabinetText_RoHDistBottom
        TelteDex2017.TextBoxItem72.Caption = newLanguage.SettingsCabinetText_RoHDistTop
        TelteDex2017.TextBoxItem74.Caption = newLanguage.SettingsCabinetText_RoHDistBack
        TelteDex2017.ButtonItem155.Text = newLanguage.ButtonItem84_Settings
        TelteDex2017.LabelItem12.Text = newLanguage.LabelItem6_Beschlag
        TelteDex2017.ButtonItem130.Text = newLanguage.ButtonItem84_Settings


        TelteDex2017.TextBoxItem126.Caption = newLanguage.TextboxItem3_Tiefe

        ' Front tab: open, trim, door and drawer.
        TelteDex2017.ButtonItem46.Text = newLanguage.ButtonItem46_Offen
        TelteDex2017.ButtonItem67.Text = newLanguage.ButtonItem67_Blende
        TelteDex2017.ButtonItem2.Text = newLanguage.ButtonItem2_Tuer
        TelteDex2017.ButtonItem43.Text = newLanguage.ButtonItem43_Schublade


        ' Flap buttons: the flap itself takes the flap part name, then top-hinged, bottom-hinged
        ' and folding flap.
        TelteDex2017.ButtonItem200.Text = newLanguage.nameKlappeLanguage
        TelteDex2017.ButtonItem202.Text = newLanguage.ButtonItem202_KlappeOben
        TelteDex2017.ButtonItem204.Text = newLanguage.ButtonItem204_KlappeUnten
        TelteDex2017.ButtonItem203.Text = newLanguage.ButtonItem203_FaltKlappe


        ' Handle button, help, sliding door, and the main-window checkboxes and labels for frame,
        ' inset, height, count, customer and info.
        TelteDex2017.ButtonItem101.Text = newLanguage.ButtonItem101_Griff
        TelteDex2017.ButtonItem17.Text = newLanguage.ButtonItem102_Hilfe
        TelteDex2017.ButtonItem174.Text = newLanguage.nameSlidingDoorLanguage
        TelteDex2017.CheckBoxX7.Text = newLanguage.CheckBoxX7_Rahmen
        TelteDex2017.CheckBoxX9.Text = newLanguage.CheckBoxX9_Einschlagend
        TelteDex2017.LabelX6.Text = newLanguage.LabelX6_Hoehe
        TelteDex2017.LabelX8.Text = newLanguage.LabelX8_Anzahl
        TelteDex2017.LabelX9.Text = newLanguage.LabelX9_Kunde
        TelteDex2017.LabelX10.Text = newLanguage.LabelX10_Info
        ' Equal-width fronts, rotated material, mitre and mirror options.
        TelteDex2017.CheckBoxX2.Text = newLanguage.frontenGleichBreit
        TelteDex2017.CheckBoxX3.Text = newLanguage.materialGedreht
        TelteDex2017.CheckBoxX5.Text = newLanguage.gehrung
        TelteDex2017.CheckBoxItem105.Text = newLanguage.nameMirrorLanguage

        ' Position captions mixing a side-distance text, the hole-row top distance, a right
        ' distance, the bottom distance and a width.
        TelteDex2017.TextBoxItem129.Caption = newLanguage.TextboxItem43_AbstandLinks
        TelteDex2017.TextBoxItem130.Caption = newLanguage.SettingsCabinetText_RoHDistTop
        TelteDex2017.TextBoxItem131.Caption = newLanguage.TextboxItem18_AbstRechts
        TelteDex2017.TextBoxItem132.Caption = newLanguage.SettingsCabinetText_Abstunten
        TelteDex2017.TextBoxItem76.Caption = newLanguage.TextboxItem1_Breite

        TelteDex2017.LabelItem5.Text = newLanguage.LabelItem6_Beschlag
        TelteDex2017.ButtonItem131.Text = newLanguage.ButtonItem84_Settings
        ' Door buttons for left, right and two-door.
        TelteDex2017.ButtonItem34.Text = newLanguage.ButtonItem34_TuerLinks
        TelteDex2017.ButtonItem35.Text = newLanguage.ButtonItem35_TuerRechts
        TelteDex2017.ButtonItem76.Text = newLanguage.ButtonItem76_Zweituerig

        ' Two-door width captions and the handle-side options, plus the folding-door option.
        TelteDex2017.TextBoxItem85.Caption = newLanguage.TextboxItem85_BreiteLinks
        TelteDex2017.TextBoxItem86.Caption = newLanguage.TextboxItem86_BreiteRechts
        TelteDex2017.CheckBoxItem38.Text = newLanguage.CheckBoxItem38_GriffLinks
        TelteDex2017.CheckBoxItem39.Text = newLanguage.CheckBoxItem39_GriffRechts
        TelteDex2017.CheckBoxItem112.Text = newLanguage.Falttuer


        ' Lock options: CheckBoxItem40 and LabelItem20 share the lock text, next to the lock depth
        ' and height captions.
        TelteDex2017.CheckBoxItem41.Text = newLanguage.CheckBoxItem41_SchlossLinks
        TelteDex2017.CheckBoxItem42.Text = newLanguage.CheckBoxItem42_SchlossRechts
        TelteDex2017.LabelItem4.Text = newLanguage.LabelItem6_Beschlag
        TelteDex2017.ButtonItem132.Text = newLanguage.ButtonItem84_Settings
        TelteDex2017.LabelItem20.Text = newLanguage.LabelItem20_Schloss
        TelteDex2017.CheckBoxItem40.Text = newLanguage.LabelItem20_Schloss
        TelteDex2017.TextBoxItem5.Caption = newLanguage.TextboxItem5_Tiefe
        TelteDex2017.TextBoxItem6.Caption = newLanguage.TextboxItem6_Hoehe

        TelteDex2017.LabelItem2.Text = newLanguage.LabelItem6_Beschlag
        TelteDex2017.ButtonItem133.Text = newLanguage.ButtonItem84_Settings
        TelteDex2017.LabelItem18.Text = newLanguage.LabelItem6_Beschlag
        TelteDex2017.LabelItem13.Text = newLanguage.LabelItem6_Beschlag
        TelteDex2017.TextBoxItem103.Caption = newLanguage.TextboxItem1_Breite

        ' Double back traverse option and its connector settings.
        TelteDex2017.CheckBoxItem52.Text = newLanguage.traverseHinterDoppel
        TelteDex2017.LabelItem25.Text = newLanguage.LabelItem8_Verbinder
        TelteDex2017.ButtonItem252.Text = newLanguage.ButtonItem84_Settings

        ' Profile handle captions for L- and C-profile width and overlap, followed by handle
        ' drilling and stop-buffer controls.
        TelteDex2017.TextBoxItem99.Caption = newLanguage.breiteLProfil
        TelteDex2017.TextBoxItem100.Caption = newLanguage.ueberstandLProfil
        TelteDex2017.TextBoxItem101.Caption = newLanguage.breiteCProfil
        TelteDex2017.TextBoxItem102.Caption = newLanguage.ueberstandCProfil
        ' ButtonItem44 and CheckBoxItem50 share the handle-drilling text.
        TelteDex2017.ButtonItem44.Text = newLanguage.griffbohrung
        TelteDex2017.CheckBoxItem50.Text = newLanguage.griffbohrung
        TelteDex2017.TextBoxItem94.Caption = newLanguage.SettingsCabinetText_RoHDiameter
        TelteDex2017.TextBoxItem95.Caption = newLanguage.TextboxItem3_Tiefe
        TelteDex2017.TextBoxItem105.Caption = newLanguage.abstand
        TelteDex2017.ButtonItem247.Text = newLanguage.anschlagpuffer
        TelteDex2017.CheckBoxItem51.Text = newLanguage.anschlagpuffer
        ' calcAnschlagpufferText is a global, not a control, and is set here next to the two
        ' controls that show the same stop-buffer text. Code that reads it gets the text of the
        ' language set by the latest call.
        calcAnschlagpufferText = newLanguage.anschlagpuffer
        TelteDex2017.TextBoxItem96.Caption = newLanguage.SettingsCabinetText_RoHDiameter
        TelteDex2017.TextBoxItem97.Caption = newLanguage.TextboxItem3_Tiefe
        TelteDex2017.TextBoxItem98.Caption = newLanguage.abstand
        ' A space and "Z" are appended to the distance text, so with "Distance" the caption reads
        ' "Distance Z".
        TelteDex2017.TextBoxItem127.Caption = newLanguage.abstand & " Z"
        TelteDex2017.ButtonItem119.Text = newLanguage.ButtonItem119_KeinGriff
        TelteDex2017.ButtonItem118.Text = newLanguage.ButtonItem118_Knopf
        TelteDex2017.ButtonItem1.Text = newLanguage.ButtonItem1_Vertikal
        TelteDex2017.ButtonItem117.Text = newLanguage.ButtonItem117_Horizontal
        TelteDex2017.ButtonItem120.Text = newLanguage.ButtonItem120_Profil

        ' Pocket button and the left/right and top/bottom distance captions.
        TelteDex2017.ButtonItem245.Text = newLanguage.namePocket
        TelteDex2017.TextBoxItem25.Caption = newLanguage.TextboxItem25_AbstLR
        TelteDex2017.TextBoxItem26.Caption = newLanguage.TextboxItem26_AbstOU

        TelteDex2017.TextBoxItem87.Caption = newLanguage.SettingsCabinetText_RoHDiameter
        TelteDex2017.TextBoxItem133.Caption = newLanguage.TextboxItem20_Tiefe

        ' Appliance buttons take the appliance part names, so each button reads the same as the
        ' generated part; ButtonItem205 and ButtonItem206 both show the oven text.
        TelteDex2017.ButtonItem205.Text = newLanguage.nameOfenLanguage
        TelteDex2017.ButtonItem206.Text = newLanguage.nameOfenLanguage
        TelteDex2017.ButtonItem207.Text = newLanguage.nameMikrowelleLanguage
        TelteDex2017.ButtonItem208.Text = newLanguage.nameSpuehlmaschineLanguage
        TelteDex2017.ButtonItem209.Text = newLanguage.nameKuehlschrankLanguage
        TelteDex2017.ButtonItem225.Text = newLanguage.nameHerdLanguage
        TelteDex2017.ButtonItem226.Text = newLanguage.nameSpueleLanguage
        TelteDex2017.ButtonItem239.Text = newLanguage.nameDunstabzugLanguage

        ' Shape buttons; ButtonItem62 and ButtonItem82 share the straight text.
        TelteDex2017.ButtonItem62.Text = newLanguage.ButtonItem62_Gerade
        TelteDex2017.ButtonItem82.Text = newLanguage.ButtonItem62_Gerade
        TelteDex2017.ButtonItem68.Text = newLanguage.ButtonItem68_Ausschnitt
        TelteDex2017.ButtonItem88.Text = newLanguage.ButtonItem88_ZVersatzLinks
        TelteDex2017.ButtonItem87.Text = newLanguage.ButtonItem87_Bogen
        TelteDex2017.ButtonItem94.Text = newLanguage.ButtonItem102_Hilfe

        ' Z-offset buttons for left and right.
        TelteDex2017.ButtonItem45.Text = newLanguage.ButtonItem45_ZVersatzLinks
        TelteDex2017.ButtonItem121.Text = newLanguage.ButtonItem121_ZVersatzRechts

        ' Three caption groups follow with the left and right distance members, ending in depth,
        ' depth and height respectively.
        TelteDex2017.TextBoxItem17.Caption = newLanguage.TextboxItem17_AbstLinks
        TelteDex2017.TextBoxItem18.Caption = newLanguage.TextboxItem18_AbstRechts
        TelteDex2017.TextBoxItem20.Caption = newLanguage.TextboxItem20_Tiefe

        TelteDex2017.TextBoxItem13.Caption = newLanguage.TextboxItem17_AbstLinks
        TelteDex2017.TextBoxItem14.Caption = newLanguage.TextboxItem18_AbstRechts
        TelteDex2017.TextBoxItem12.Caption = newLanguage.TextboxItem20_Tiefe

        TelteDex2017.TextBoxItem15.Caption = newLanguage.TextboxItem17_AbstLinks
        TelteDex2017.TextBoxItem16.Caption = newLanguage.TextboxItem18_AbstRechts
        TelteDex2017.TextBoxItem10.Caption = newLanguage.TextboxItem6_Hoehe
        ' Material-apply options: all parts in group, selected part only, swap material, and all
        ' cabinets.
        TelteDex2017.CheckBoxItem26.Text = newLanguage.MaterialAlleTeileInGruppe
        TelteDex2017.CheckBoxItem29.Text = newLanguage.MaterialNurSelektiertesTeil
        TelteDex2017.CheckBoxItem30.Text = newLanguage.MaterialMaterialTauschen
        TelteDex2017.CheckBoxItem27.Text = newLanguage.ButtonItem135_AlleSchraenke
        TelteDex2017.LabelX7.Text = newLanguage.LabelX7_Filter
        ' Help menu entries, each with its own member.
        TelteDex2017.ButtonItem212.Text = newLanguage.HelpLizenz
        TelteDex2017.ButtonItem213.Text = newLanguage.HelpWebform
        TelteDex2017.ButtonItem42.Text = newLanguage.HelpEmail
        TelteDex2017.ButtonItem222.Text = newLanguage.HelpFBGroup
        TelteDex2017.ButtonItem218.Text = newLanguage.HelpTeamViewer
        TelteDex2017.ButtonItem223.Text = newLanguage.HelpSearch
        TelteDex2017.ButtonItem215.Text = newLanguage.HelpFreeTutorials
        TelteDex2017.ButtonItem214.Text = newLanguage.HelpFreeInstallation
        TelteDex2017.ButtonItem220.Text = newLanguage.HelpFreeUsage
        TelteDex2017.ButtonItem219.Text = newLanguage.HelpFreeFirstSteps
        TelteDex2017.ButtonItem221.Text = newLanguage.HelpFreeTabs
        TelteDex2017.ButtonItem224.Text = newLanguage.HelpManualPDF
        TelteDex2017.ButtonItem217.Text = newLanguage.HelpImprint


        ' Material Namen für langes Script ersetzern
        nameBodenOben = newLanguage.nameBodenObenLanguage
        ' Part-name globals are replaced as whole strings. Any copy of an old name taken before
        ' this call keeps the old language, since strings are replaced here and never edited in
        ' place.
        nameBodenUnten = newLanguage.nameBodenUntenLanguage
        nameZwischenBoden = newLanguage.nameZwischenBodenLanguage
        nameFachBoden = newLanguage.nameFachBodenLanguage
        nameSeiteLinks = newLanguage.nameSeiteLinksLanguage
        nameSeiteRechts = newLanguage.nameSeiteRechtsLanguage
        nameSeite = newLanguage.nameSeiteLanguage
        nameMittelSeite = newLanguage.nameMittelSeiteLanguage
        nameRW = newLanguage.nameRWLanguage
        nameBlendeOben = newLanguage.nameBlendeObenLanguage
        nameSockel = newLanguage.nameSockelLanguage
        nameDoorLeft = newLanguage.nameDoorLeftLanguage
        nameDoorRight = newLanguage.nameDoorRightLanguage
        ' nameDrawerFront is read again much further down to compose the drawer-front radius
        ' texts, so this assignment has to stay above that point.
        nameDrawerFront = newLanguage.nameDrawerFrontLanguage
        nameSideThick = newLanguage.nameSideThickLanguage
        nameBenchtop = newLanguage.nameBenchtopLanguage
        nameFilling = newLanguage.nameFillingLanguage
        nameClothRail = newLanguage.nameClothRailLanguage
        nameClothLift = newLanguage.nameClothLiftLanguage
        nameDrawerboxFront = newLanguage.nameDrawerboxFrontLanguage
        nameDrawerboxSideLeft = newLanguage.nameDrawerboxSideLeftLanguage
        nameDrawerboxSideRight = newLanguage.nameDrawerboxSideRightLanguage
        nameDrawerboxBack = newLanguage.nameDrawerboxBackLanguage
        nameDrawerboxBottom = newLanguage.nameDrawerboxBottomLanguage
        nameDrawerBack = newLanguage.nameDrawerBackLanguage
        nameDrawerBottom = newLanguage.nameDrawerBottomLanguage
        nameRWThick = newLanguage.nameRWThickLanguage
        nameRail = newLanguage.nameRailLanguage
        nameSeiteInnenLinks = newLanguage.nameSeiteInnenLinksLanguage
        nameSeiteInnenRechts = newLanguage.nameSeiteInnenRechtsLanguage
        nameProfile = newLanguage.nameProfileLanguage
        ' Only the handle name is trimmed, so leading or trailing spaces in the language file are
        ' dropped for this name alone; " Handle " becomes "Handle".
        nameHandle = Trim(newLanguage.nameHandleLanguage)

        nameDrawerBox = newLanguage.nameDrawerBoxLanguage
        nameInteriorDrawerBox = newLanguage.nameInteriorDrawerBoxLanguage
        nameSystemDrawerboxFront = newLanguage.nameSystemDrawerboxFrontLanguage
        nameSystemDrawerboxSideLeft = newLanguage.nameSystemDrawerboxSideLeftLanguage
        nameSystemDrawerboxSideRight = newLanguage.nameSystemDrawerboxSideRightLanguage
        nameSystemDrawerboxBack = newLanguage.nameSystemDrawerboxBackLanguage
        nameSystemDrawerboxBottom = newLanguage.nameSystemDrawerboxBottomLanguage
        nameCoverUp = newLanguage.nameCoverUpLanguage
        nameSlidingDoor = newLanguage.nameSlidingDoorLanguage
        nameSlidingDoorFrame = newLanguage.nameSlidingDoorFrameLanguage
        nameSlidingDoorFilling = newLanguage.nameSlidingDoorFillingLanguage
        nameFrontBlende = newLanguage.nameFrontBlendeLanguage
        nameBlendeLinks = newLanguage.nameBlendeLinksLanguage
        nameBlendeRechts = newLanguage.nameBlendeRechtsLanguage
        nameBlendeUnten = newLanguage.nameBlendeUntenLanguage
        nameSockelplatte = newLanguage.nameSockelplatteLanguage
        nameSichtseiteLinks = newLanguage.nameSichtseiteLinksLanguage
        nameSichtseiteRechts = newLanguage.nameSichtseiteRechtsLanguage
        nameSichtRückwand = newLanguage.nameSichtRueckwandLanguage
        nameAbstandhalter = newLanguage.nameAbstandhalterLanguage
        ' nameKlappe is read again below to build a numbered line of the front-traverse help, so
        ' this assignment must stay above that line.
        nameKlappe = newLanguage.nameKlappeLanguage
        nameOfen = newLanguage.nameOfenLanguage
        nameMikrowelle = newLanguage.nameMikrowelleLanguage
        nameSpuehlmaschine = newLanguage.nameSpuehlmaschineLanguage
        nameKuehlschrank = newLanguage.nameKuehlschrankLanguage
        nameHerd = newLanguage.nameHerdLanguage
        nameSpuele = newLanguage.nameSpueleLanguage
        nameFrame = newLanguage.nameFrameLanguage
        nameSockelfuss = newLanguage.nameSockelfussLanguage
        nameDrawerDist = newLanguage.nameDrawerDistLanguage
        nameFaceFrame = newLanguage.nameFaceFrameLanguage
        nameRollladen = newLanguage.nameRollladenLanguage
        nameMirror = newLanguage.nameMirrorLanguage

        ' Room-element names for wall, window, door, ceiling and floor.
        nameWall = newLanguage.nameWallLanguage
        nameWindow = newLanguage.nameWindowLanguage
        nameDoor = newLanguage.nameDoorLanguage
        nameCeiling = newLanguage.nameCeilingLanguage
        nameFloor = newLanguage.nameFloorLanguage
        ' GeneralCAD zusätzlich fuer Editor benötigt
        labelRoomWidth = newLanguage.labelRoomWidthLanguage
        ' Dimension labels used by the editor, one global per room, cabinet, corner and area
        ' measure; each is copied straight from its member.
        labelRoomDepth1 = newLanguage.labelRoomDepth1Language
        labelRoomDepth2 = newLanguage.labelRoomDepth2Language
        labelRoomHeight = newLanguage.labelRoomHeightLanguage
        labelDimSLSX = newLanguage.labelDimSLSXLanguage
        labelDimSLSZ = newLanguage.labelDimSLSZLanguage
        labelDimSLA = newLanguage.labelDimSLALanguage
        labelDimSRSX = newLanguage.labelDimSRSXLanguage
        labelDimSRSZ = newLanguage.labelDimSRSZLanguage
        labelDimSRA = newLanguage.labelDimSRALanguage
        labelCabWidth = newLanguage.labelCabWidthLanguage
        labelCabHeight = newLanguage.labelCabHeightLanguage
        labelCabDepth = newLanguage.labelCabDepthLanguage
        labelCabPosX = newLanguage.labelCabPosXLanguage
        labelCabPosY = newLanguage.labelCabPosYLanguage
        labelCabPosZ = newLanguage.labelCabPosZLanguage
        labelCabPosAngle = newLanguage.labelCabPosAngleLanguage
        labelWall = newLanguage.labelWallLanguage
        labelCabLeftAngleDistDepth = newLanguage.labelCabLeftAngleDistDepthLanguage
        labelCabLeftAngleDistWidth = newLanguage.labelCabLeftAngleDistWidthLanguage
        labelCabRightAngleDistDepth = newLanguage.labelCabRightAngleDistDepthLanguage
        labelCabRightAngleDistWidth = newLanguage.labelCabRightAngleDistWidthLanguage
        labelCabLeftAngleDistDepthLeft = newLanguage.labelCabLeftAngleDistDepthLeftLanguage
        labelCabLeftAngleDistWidthLeft = newLanguage.labelCabLeftAngleDistWidthLeftLanguage
        labelCabEndLeftLength = newLanguage.labelCabEndLeftLengthLanguage
        labelCabEndLeftAngle = newLanguage.labelCabEndLeftAngleLanguage
        labelCabrightAngleDistDepthright = newLanguage.labelCabrightAngleDistDepthrightLanguage
        labelCabrightAngleDistWidthright = newLanguage.labelCabrightAngleDistWidthrightLanguage
        labelCabEndrightLength = newLanguage.labelCabEndrightLengthLanguage
        labelCabEndrightAngle = newLanguage.labelCabEndrightAngleLanguage
        ' Area measure labels: height, width and the Z and Y differences for top, bottom, front
        ' and back.
        labelAreaHeight = newLanguage.labelAreaHeightLanguage
        labelAreaWidth = newLanguage.labelAreaWidthLanguage
        labelAreaZDiffTop = newLanguage.labelAreaZDiffTopLanguage
        labelAreaZDiffBottom = newLanguage.labelAreaZDiffBottomLanguage
        labelAreaYDiffFront = newLanguage.labelAreaYDiffFrontLanguage
        labelAreaYDiffBack = newLanguage.labelAreaYDiffBackLanguage
        labelAreaYDiffTopFront = newLanguage.labelAreaYDiffTopFrontLanguage
        labelHorizontalYDiffTopFront = newLanguage.labelHorizontalYDiffTopFrontLanguage
        labelVerticalYDiffTopFront = newLanguage.labelVerticalYDiffTopFrontLanguage
        labelHorizontalYDiffTopBack = newLanguage.labelHorizontalYDiffTopBackLanguage
        labelVerticalYDiffTopBack = newLanguage.labelVerticalYDiffTopBackLanguage
        labelVerticalYDiffTopTop = newLanguage.labelVerticalYDiffTopTopLanguage
        labelVerticalYDiffTopBottom = newLanguage.labelVerticalYDiffTopBottomLanguage
        labelOverlapTopFront = newLanguage.labelOverlapTopFrontLanguage
        labelOverlapBottomFront = newLanguage.labelOverlapBottomFrontLanguage
        labelOverlapSideFront = newLanguage.labelOverlapSideFrontLanguage
        labelOverlapTopLeft = newLanguage.labelOverlapTopLeftLanguage
        labelOverlapTopRight = newLanguage.labelOverlapTopRightLanguage
        labelOverlapBottomLeft = newLanguage.labelOverlapBottomLeftLanguage
        labelOverlapBottomRight = newLanguage.labelOverlapBottomRightLanguage

        ' Offset labels for parts, interior and back.
        labelAreaOffsetParts = newLanguage.labelAreaOffsetPartsLanguage
        labelAreaOffsetInterior = newLanguage.labelAreaOffsetInteriorLanguage
        labelAreaOffsetback = newLanguage.labelAreaOffsetbackLanguage

        ' Front overlap and height labels, followed by the matching interior labels.
        labelFrontOverlapTop = newLanguage.labelFrontOverlapTopLanguage
        labelFrontOverlapBottom = newLanguage.labelFrontOverlapBottomLanguage
        labelFrontOverlapLeft = newLanguage.labelFrontOverlapLeftLanguage
        labelFrontOverlapRight = newLanguage.labelFrontOverlapRightLanguage
        labelFrontHeight = newLanguage.labelFrontHeightLanguage

        labelInteriorOverlapTop = newLanguage.labelInteriorOverlapTopLanguage
        labelInteriorOverlapBottom = newLanguage.labelInteriorOverlapBottomLanguage
        labelInteriorOverlapLeft = newLanguage.labelInteriorOverlapLeftLanguage
        labelInteriorOverlapRight = newLanguage.labelInteriorOverlapRightLanguage
        labelInteriorHeight = newLanguage.labelInteriorHeightLanguage

        labelInteriorDepth = newLanguage.labelInteriorDepthLanguage

        ' Room-element labels for width, depth, height and the left and bottom distances.
        labelRoomElementWidth = newLanguage.labelRoomElementWidthLanguage
        labelRoomElementDepth = newLanguage.labelRoomElementdepthLanguage
        labelRoomElementHeight = newLanguage.labelRoomElementheightLanguage
        labelRoomElementDistLeft = newLanguage.labelRoomElementdistleftLanguage
        labelRoomElementDistBottom = newLanguage.labelRoomElementdistbottomLanguage

        ' Side, top and bottom overlap labels, then the per-part overlap labels for all six
        ' directions.
        labelOverlapLeftSideFront = newLanguage.labelOverlapLeftSideFrontLanguage
        labelOverlapLeftSideBack = newLanguage.labelOverlapLeftSideBackLanguage
        labelOverlapRightSideFront = newLanguage.labelOverlapRightSideFrontLanguage
        labelOverlapRightSideBack = newLanguage.labelOverlapRightSideBackLanguage
        labelOverlapTopBack = newLanguage.labelOverlapTopBackLanguage
        labelOverlapBottomBack = newLanguage.labelOverlapBottomBackLanguage

        labelOverlapPartFront = newLanguage.labelOverlapPartFrontLanguage
        labelOverlapPartBack = newLanguage.labelOverlapPartBackLanguage
        labelOverlapPartLeft = newLanguage.labelOverlapPartLeftLanguage
        labelOverlapPartRight = newLanguage.labelOverlapPartRightLanguage
        labelOverlapPartTop = newLanguage.labelOverlapPartTopLanguage
        labelOverlapPartBottom = newLanguage.labelOverlapPartBottomLanguage

        ' Tree-view direction globals; the same members fed several ribbon checkboxes above.
        treeviewConnectedParts = newLanguage.treeviewConnectedPartsLanguage
        treeviewTop = newLanguage.treeviewTopLanguage
        treeviewBottom = newLanguage.treeviewBottomLanguage
        treeviewLeft = newLanguage.treeviewLeftLanguage
        treeviewRight = newLanguage.treeviewRightLanguage
        treeviewFront = newLanguage.treeviewFrontLanguage
        treeviewBack = newLanguage.treeviewBackLanguage


        ' Header globals for cabinet, part ID, name, length, width and thickness columns, each
        ' with the same name as its member.
        HeaderTextSchrankLanguage = newLanguage.HeaderTextSchrankLanguage
        HeaderTextTeilIDLanguage = newLanguage.HeaderTextTeilIDLanguage
        HeaderTextTeilNameLanguage = newLanguage.HeaderTextTeilNameLanguage
        HeaderTextTeilLaengeLanguage = newLanguage.HeaderTextTeilLaengeLanguage
        HeaderTextTeilBreiteLanguage = newLanguage.HeaderTextTeilBreiteLanguage
        HeaderTextTeilDickeLanguage = newLanguage.HeaderTextTeilDickeLanguage

        ' Spaltenköpfe für Zuschnittliste ersetzen
        partListHeader(0) = newLanguage.partListHeaderAmountLanguage
        ' Fixed slots: each index is a part-list column, and the language member for that column
        ' is written into it. The array must already have at least 126 elements, because indexes
        ' up to 125 are written below; a shorter array throws IndexOutOfRangeException at the
        ' first index past its end, after everything before it in this method has already taken
        ' effect.
        partListHeader(1) = newLanguage.partListHeaderPartNameLanguage
        partListHeader(2) = newLanguage.partListHeaderFinalLengthLanguage
        partListHeader(3) = newLanguage.partListHeaderFinalWidthLanguage
        partListHeader(4) = newLanguage.partListHeaderFinalThicknessLanguage
        partListHeader(5) = newLanguage.partListHeaderMaterialNameLanguage
        partListHeader(6) = newLanguage.partListHeaderEdgeFrontNameLanguage
        partListHeader(7) = newLanguage.partListHeaderEdgeThicknessFrontNameLanguage
        partListHeader(8) = newLanguage.partListHeaderEdgeInfoFrontNameLanguage
        partListHeader(9) = newLanguage.partListHeaderEdgeRightNameLanguage
        partListHeader(10) = newLanguage.partListHeaderEdgeThicknessRightNameLanguage
        partListHeader(11) = newLanguage.partListHeaderEdgeInfoRightNameLanguage
        partListHeader(12) = newLanguage.partListHeaderEdgeBackNameLanguage
        partListHeader(13) = newLanguage.partListHeaderEdgeThicknessBackNameLanguage
        partListHeader(14) = newLanguage.partListHeaderEdgeInfoBackNameLanguage
        partListHeader(15) = newLanguage.partListHeaderEdgeLeftNameLanguage
        partListHeader(16) = newLanguage.partListHeaderEdgeThicknessLeftNameLanguage
        partListHeader(17) = newLanguage.partListHeaderEdgeInfoLeftNameLanguage
        partListHeader(18) = newLanguage.partListHeaderVeneerOutsideNameLanguage
        partListHeader(19) = newLanguage.partListHeaderVeneerInsideNameLanguage
        partListHeader(20) = newLanguage.partListHeaderSurfaceOutsideNameLanguage
        partListHeader(21) = newLanguage.partListHeaderSurfaceInsideNameLanguage
        partListHeader(22) = newLanguage.partListHeaderPriceMaterialLanguage
        partListHeader(23) = newLanguage.partListHeaderPricePartlLanguage
        partListHeader(24) = newLanguage.partListHeaderAngleFrontLanguage
        partListHeader(25) = newLanguage.partListHeaderAngleRightLanguage
        partListHeader(26) = newLanguage.partListHeaderAngleBackLanguage
        partListHeader(27) = newLanguage.partListHeaderAngleLeftLanguage
        ' Slots 28 to 30 hold the X, Y and Z length headers, followed by cabinet ID and the three
        ' CNC columns.
        partListHeader(28) = newLanguage.partListHeaderLengthXLanguage
        partListHeader(29) = newLanguage.partListHeaderLengthYLanguage
        partListHeader(30) = newLanguage.partListHeaderLengthZLanguage
        partListHeader(31) = newLanguage.partListHeaderCabinetIDLanguage
        partListHeader(32) = newLanguage.partListHeaderCNC1Language
        partListHeader(33) = newLanguage.partListHeaderCNC2Language
        partListHeader(34) = newLanguage.partListHeaderCNC3Language
        partListHeader(35) = newLanguage.partListHeaderNameAreaLanguage
        partListHeader(36) = newLanguage.partListHeaderPartIDLanguage
        partListHeader(37) = newLanguage.partListHeaderCircumferenceLanguage
        partListHeader(38) = newLanguage.partListHeaderWeightLanguage
        partListHeader(39) = newLanguage.partListHeaderCircumferenceEdgesLanguage
        partListHeader(40) = newLanguage.partListHeaderNoOfHolesLanguage
        partListHeader(41) = newLanguage.partListHeaderNoOfHolesRowOfHolesLanguage
        partListHeader(42) = newLanguage.partListHeaderGrooveLanguage
        partListHeader(43) = newLanguage.partListHeaderClamexLanguage
        partListHeader(44) = newLanguage.partListHeaderSurfaceLanguage
        partListHeader(45) = newLanguage.partListHeaderVolumeLanguage
        partListHeader(46) = newLanguage.partListHeaderCuttingLengthLanguage
        partListHeader(47) = newLanguage.partListHeaderCuttingWidthLanguage
        partListHeader(48) = newLanguage.partListHeaderIDAreaLanguage
        partListHeader(49) = newLanguage.partListHeaderDoubleSidedLanguage
        partListHeader(50) = newLanguage.partListHeaderSetupGrooveLanguage
        partListHeader(51) = newLanguage.partListHeaderSetupEdgeLanguage
        partListHeader(52) = newLanguage.partListHeaderAngularCutLanguage
        partListHeader(53) = newLanguage.partListHeaderCabinetNameLanguage
        partListHeader(54) = newLanguage.partListHeaderUnitLanguage
        partListHeader(55) = newLanguage.partListHeaderReadymadePartLanguage
        partListHeader(56) = newLanguage.partListHeaderRotateableLanguage
        partListHeader(57) = newLanguage.partListHeaderThicknessVeneerInsideLanguage
        partListHeader(58) = newLanguage.partListHeaderThicknessVeneerOutsideLanguage
        partListHeader(59) = newLanguage.partListHeaderThicknessSurfaceInsideLanguage
        partListHeader(60) = newLanguage.partListHeaderThicknessSurfaceOutsideLanguage
        partListHeader(61) = newLanguage.partListHeaderGrainLanguage
        ' Slots 62 to 65 hold neighbour-overlap headers, and 66 to 69 the four back-panel corners.
        partListHeader(62) = newLanguage.partListHeaderOverlapNeighbourPartFrontLeftLanguage
        partListHeader(63) = newLanguage.partListHeaderOverlapNeighbourPartFrontRightLanguage
        partListHeader(64) = newLanguage.partListHeaderOverlapNeighbourPartBackLeftLanguage
        partListHeader(65) = newLanguage.partListHeaderOverlapNeighbourPartBackRightLanguage
        partListHeader(66) = newLanguage.partListHeaderBackpanelCornerBLLanguage
        partListHeader(67) = newLanguage.partListHeaderBackpanelCornerBRLanguage
        partListHeader(68) = newLanguage.partListHeaderBackpanelCornerTLLanguage
        partListHeader(69) = newLanguage.partListHeaderBackpanelCornerTRLanguage
        partListHeader(70) = newLanguage.partListHeaderCNC1NoPathLanguage
        partListHeader(71) = newLanguage.partListHeaderCNC2NoPathLanguage
        partListHeader(72) = newLanguage.partListHeaderCNC3NoPathLanguage
        partListHeader(73) = newLanguage.partListHeaderGrainRotatedLanguage
        partListHeader(74) = newLanguage.partListHeaderPosIDLanguage
        partListHeader(75) = newLanguage.partListHeaderAnzahlClamexLanguage
        ' Slots 76 to 94 are the price columns: per part, setup and cutting items, per-metre
        ' items, surcharges and per-material prices.
        partListHeader(76) = newLanguage.partListHeaderPreisproTeilLanguage
        partListHeader(77) = newLanguage.partListHeaderPreisRuestzeitNutLanguage
        partListHeader(78) = newLanguage.partListHeaderPreisWinkelzuschnittLanguage
        partListHeader(79) = newLanguage.partListHeaderPreisproMittelseiteLanguage
        partListHeader(80) = newLanguage.partListHeaderPreisproschraegemTeilMKLanguage
        partListHeader(81) = newLanguage.partListHeaderPreisproschraegemTeilOKLanguage
        partListHeader(82) = newLanguage.partListHeaderPreisRuestzeitKanteLanguage
        partListHeader(83) = newLanguage.partListHeaderPreisproLochinLochreiheLanguage
        partListHeader(84) = newLanguage.partListHeaderPreisproLochLanguage
        partListHeader(85) = newLanguage.partListHeaderPreisproMeterNutLanguage
        partListHeader(86) = newLanguage.partListHeaderPreisproMeterFormatierenLanguage
        partListHeader(87) = newLanguage.partListHeaderPreisproMeterKantenLanguage
        partListHeader(88) = newLanguage.partListHeaderPreisAufschlagZeitLanguage
        partListHeader(89) = newLanguage.partListHeaderPreisAufschlagGemeinkostenLanguage
        partListHeader(90) = newLanguage.partListHeaderPreisAufschlagGewinnLanguage
        partListHeader(91) = newLanguage.partListHeaderPreisTraegermaterialLanguage
        partListHeader(92) = newLanguage.partListHeaderPreisFurnierLanguage
        partListHeader(93) = newLanguage.partListHeaderPreisOberflaecheLanguage
        partListHeader(94) = newLanguage.partListHeaderPreisKantenmaterialLanguage
        partListHeader(95) = newLanguage.partListHeaderProjectOrderLanguage
        partListHeader(96) = newLanguage.partListHeaderTotalPartLanguage
        partListHeader(97) = newLanguage.partListHeaderProjectCustomerLanguage
        ' Slot 98 has no member of its own and reuses the main window's info label text.
        partListHeader(98) = newLanguage.LabelX10_Info
        partListHeader(99) = newLanguage.partListHeaderProjectCommissionLanguage
        partListHeader(100) = newLanguage.partListHeaderCNC1PathOnlyLanguage
        partListHeader(101) = newLanguage.partListHeaderCNC2PathOnlyLanguage
        partListHeader(102) = newLanguage.partListHeaderCNC3PathOnlyLanguage
        partListHeader(103) = newLanguage.partListHeaderbitmusterLanguage
        partListHeader(104) = newLanguage.partListPanelThicknessLanguage '"Plattendicke"

        partListHeader(105) = newLanguage.partListHeaderGroupIDPartLanguage
        partListHeader(106) = newLanguage.partListHeaderFullName '"Voller Name"
        ' Slots 107 to 110 are fixed literals, so these columns show the same German wording in
        ' every language; newLanguage has no effect on them. Slot 120 below works the same way.
        partListHeader(107) = "Premill mm"
        partListHeader(108) = "Preis für Zuschnitt pro qm"
        partListHeader(109) = "Preis für Winkelzuschnitt 45"
        partListHeader(110) = "Preis Bekanten Innenecke"
        ' Slots 111 to 119 are composed of the article title, the literal " ID " and a column
        ' name. With "Article" and "Material" the header reads "Article ID Material", as in the
        ' trailing comment. The parts come from other slots' members, so editing the material,
        ' edge, veneer or surface header texts changes these headers too.
        partListHeader(111) = newLanguage.ArtikelFormTitleLanguage & " ID " & newLanguage.partListHeaderMaterialNameLanguage '"Artikel ID Material"
        partListHeader(112) = newLanguage.ArtikelFormTitleLanguage & " ID " & newLanguage.partListHeaderEdgeFrontNameLanguage
        partListHeader(113) = newLanguage.ArtikelFormTitleLanguage & " ID " & newLanguage.partListHeaderEdgeRightNameLanguage
        partListHeader(114) = newLanguage.ArtikelFormTitleLanguage & " ID " & newLanguage.partListHeaderEdgeBackNameLanguage
        partListHeader(115) = newLanguage.ArtikelFormTitleLanguage & " ID " & newLanguage.partListHeaderEdgeLeftNameLanguage
        partListHeader(116) = newLanguage.ArtikelFormTitleLanguage & " ID " & newLanguage.partListHeaderVeneerInsideNameLanguage
        partListHeader(117) = newLanguage.ArtikelFormTitleLanguage & " ID " & newLanguage.partListHeaderVeneerOutsideNameLanguage
        partListHeader(118) = newLanguage.ArtikelFormTitleLanguage & " ID " & newLanguage.partListHeaderSurfaceInsideNameLanguage
        partListHeader(119) = newLanguage.ArtikelFormTitleLanguage & " ID " & newLanguage.partListHeaderSurfaceOutsideNameLanguage
        partListHeader(120) = "Preis Rundbekantung Teil/pro m"
        ' Slots 121 to 124 pair a cutting dimension with the veneer side in brackets; with
        ' "Cutting length" and "Veneer outside" slot 121 reads "Cutting length (Veneer outside)".
        partListHeader(121) = newLanguage.partListHeaderCuttingLengthLanguage & " (" & newLanguage.partListHeaderVeneerOutsideNameLanguage & ")"
        partListHeader(122) = newLanguage.partListHeaderCuttingWidthLanguage & " (" & newLanguage.partListHeaderVeneerOutsideNameLanguage & ")"
        partListHeader(123) = newLanguage.partListHeaderCuttingLengthLanguage & " (" & newLanguage.partListHeaderVeneerInsideNameLanguage & ")"
        partListHeader(124) = newLanguage.partListHeaderCuttingWidthLanguage & " (" & newLanguage.partListHeaderVeneerInsideNameLanguage & ")"
        ' Slot 125 is the grain header with "2" appended directly, so "Grain" becomes "Grain2".
        partListHeader(125) = newLanguage.partListHeaderGrainLanguage & "2"


        ' partListHeaderOriginal receives the same strings slot by slot. Each slot is copied
        ' separately and strings are immutable, so later assignments to partListHeader elements do
        ' not change the copy. The loop runs to partListHeader.Length - 1, so it also copies any
        ' slots beyond 125 with whatever they held before, and partListHeaderOriginal must be at
        ' least as long as partListHeader, or the copy throws.
        For g1 = 0 To partListHeader.Length - 1
            partListHeaderOriginal(g1) = partListHeader(g1)
        Next


        ' Support message globals; like the other msg globals below they are plain strings read
        ' wherever a message is built, so only their value at the time they are read matters.
        MessageSupport1 = newLanguage.MessageSupport1Language
        MessageSupport2 = newLanguage.MessageSupport2Language
        MessageSupport3 = newLanguage.MessageSupport3Language
        MessageSupport4 = newLanguage.MessageSupport4Language
        MessageSupport5 = newLanguage.MessageSupport5Language

        MessageErwerben = newLanguage.MessageErwerbenLanguage
        msgKeineLizenz = newLanguage.MessageKeineLizenzLanguage
        msgNoch = newLanguage.MessageNochLanguage
        msgNichtGefunden = newLanguage.MessageNichtGefundenLanguage
        msgCNCNichtGefunden = newLanguage.MessageCNCNichtGefundenLanguage
        msgVerzeichnisAnzeigen = newLanguage.MessageVerzeichnisAnzeigen

        msgExportIn = newLanguage.MessageExportInLanguage
        msgFehlerOBJExport = newLanguage.MessageFehlerOBJExportLanguage
        msgLoeschenJN = newLanguage.MessageLoeschenJNLanguage
        msgCNCExportJN = newLanguage.MessageCNCExportJNLanguage
        msgTPVerfuegbar = newLanguage.MessageTPVerfuegbarLanguage

        msgTPNutzen = newLanguage.MessageTPNutzenLanguage
        msgTPBenoetigt = newLanguage.MessageTPBenoetigtLanguage
        msgTPAufladen = newLanguage.MessageTPAufladenLanguage
        msgUeberschreibenJN = newLanguage.MessageUeberschreibenJN

        msgFormAnpassen = newLanguage.MessageFormAnpassenLanguage

        msgAktuell = newLanguage.MessageAktuellLanguage 'Aktuell
        msgTPUebrig = newLanguage.MessageTPUebrigLanguage 'BrararioPoints übrig
        msgTPSchreibgeschuetzt = newLanguage.MessageTPschreibgeschuetztLanguage
        msgKeineExporte = newLanguage.MessageKeineExporteLanguage '"Keine Exporte vorhanden."
        msgUpdateVerfuegbar = newLanguage.MessageUpdateVerfuegbarLanguage ' "Update verfügbar."
        msgIhreVersion = newLanguage.MessageIhreVersionLanguage '"Ihre Version:"

        msgUpdateRunterladen = newLanguage.MessageUpdateRunterladenLanguage '"Update runterladen."
        msgSeiteNichtGeoeffnet = newLanguage.MessageSeiteNichtGeoeffnetLanguage
        msgAdresseEingeben = newLanguage.MessageAdresseEingebenLanguage
        msgEMailGueltig = newLanguage.MessageEMailGueltigLanguage
        msgSichernJN = newLanguage.MessageSichernJNLanguage

        msgWaehlenSieEineListe = newLanguage.MessageWaehlenSieEineListeLanguage
        msgPointsBenutzen = newLanguage.MessagePointsBenutzenLanguage
        msgPointsBestellen = newLanguage.MessagePointsBestellenLanguage
        ' msgJa, msgNein, msgPointsBenutzen, msgPointsBestellen and msgWaehlenSieEineListe are
        ' read a few lines below to label the BrararioPOINTSUse form and the main window, so this
        ' block must run before that one.
        msgJa = newLanguage.MessageJaLanguage
        msgNein = newLanguage.MessageNeinLanguage
        msgOben = newLanguage.MessageObenLanguage
        msgUnten = newLanguage.MessageUntenLanguage
        msgMaterial = newLanguage.MessageMaterialLanguage
        msgVerbinder = newLanguage.MessageVerbinderLanguage
        msgBohrungen = newLanguage.MessageBohrungenLanguage
        msgKante = newLanguage.MessageKanteLanguage


        ' These dialogs are addressed by their type names, that is, through Visual Basic's default
        ' form instances. Reaching a control of a default instance creates that form if it does
        ' not exist yet, so a language switch instantiates each listed dialog without showing it.
        BrararioPOINTSUse.Label6.Text = msgPointsBenutzen
        BrararioPOINTSUse.LinkLabel1.Text = msgPointsBestellen
        BrararioPOINTSUse.Button3.Text = msgJa
        BrararioPOINTSUse.Button2.Text = msgNein
        TelteDex2017.LabelX3.Text = msgWaehlenSieEineListe
        ' SlidingDoorDetails labels, CheckBoxX2 and buttons ButtonX1 and ButtonX5 are written
        ' again in a later block from other members, and those later values are the ones that
        ' remain. Only ButtonX2 keeps the value set here.
        SlidingDoorDetails.LabelX8.Text = newLanguage.SlidingDoorUeberstandTuerLanguage
        SlidingDoorDetails.LabelX7.Text = newLanguage.SlidingDoorUeberstandObenLanguage
        SlidingDoorDetails.LabelX6.Text = newLanguage.SlidingDoorUeberstandUntenLanguage
        SlidingDoorDetails.LabelX9.Text = newLanguage.SlidingDoorAbstandSpur1Language
        SlidingDoorDetails.LabelX10.Text = newLanguage.SlidingDoorAbstandSpur2Language
        SlidingDoorDetails.CheckBoxX2.Text = newLanguage.SlidingDoorNutLanguage
        SlidingDoorDetails.LabelX12.Text = newLanguage.SlidingDoorNutBreiteLanguage
        SlidingDoorDetails.LabelX13.Text = newLanguage.SlidingDoorNutTiefeLanguage
        ' LabelX4 and LabelX13 both take the groove-depth text at this point.
        SlidingDoorDetails.LabelX4.Text = newLanguage.SlidingDoorNutTiefeLanguage
        SlidingDoorDetails.LabelX5.Text = newLanguage.SlidingDoorBohrDurchmesserLanguage
        SlidingDoorDetails.CheckBoxX1.Text = newLanguage.SlidingDoorBohrungSpiegelnLanguage
        SlidingDoorDetails.ButtonX1.Text = newLanguage.ArtikelFormLoeschenLanguage
        SlidingDoorDetails.ButtonX5.Text = newLanguage.SlidingDoorSichernLanguage
        SlidingDoorDetails.ButtonX2.Text = newLanguage.SlidingDoorSchliessenLanguage

        ' Shop-data form labels and its send button.
        SHOPData.LabelX2.Text = newLanguage.ShopDataFirmennameLanguage
        SHOPData.LabelX3.Text = newLanguage.ShopDataAnsprechpartnerLanguage
        SHOPData.LabelX4.Text = newLanguage.ShopDataEMailLanguage
        SHOPData.LabelX5.Text = newLanguage.ShopDataWebseiteLanguage
        SHOPData.ButtonX1.Text = newLanguage.ShopDataAbschickenLanguage

        ' Every settings dialog uses ButtonX2 for cancel and ButtonX1 for save, and all of them
        ' take the same two members, so one text pair serves them all. SettingsCabinet gets the
        ' pair twice in this block, with identical values.
        SettingsVerticals.ButtonX2.Text = newLanguage.SettingVerticalAbbrechenLanguage
        SettingsVerticals.ButtonX1.Text = newLanguage.SettingVerticalSichernLanguage
        SettingsWoodenDrawer.ButtonX2.Text = newLanguage.SettingVerticalAbbrechenLanguage
        SettingsWoodenDrawer.ButtonX1.Text = newLanguage.SettingVerticalSichernLanguage
        SettingsCabinet.ButtonX2.Text = newLanguage.SettingVerticalAbbrechenLanguage
        SettingsCabinet.ButtonX1.Text = newLanguage.SettingVerticalSichernLanguage
        SettingsTrim.ButtonX2.Text = newLanguage.SettingVerticalAbbrechenLanguage
        SettingsTrim.ButtonX1.Text = newLanguage.SettingVerticalSichernLanguage
        SettingsRoH.ButtonX2.Text = newLanguage.SettingVerticalAbbrechenLanguage
        SettingsRoH.ButtonX1.Text = newLanguage.SettingVerticalSichernLanguage
        SettingsPlinth.ButtonX2.Text = newLanguage.SettingVerticalAbbrechenLanguage
        SettingsPlinth.ButtonX1.Text = newLanguage.SettingVerticalSichernLanguage
        SettingsFront.ButtonX2.Text = newLanguage.SettingVerticalAbbrechenLanguage
        SettingsFront.ButtonX1.Text = newLanguage.SettingVerticalSichernLanguage
        ' Export-part-list dialog: window title, delete and save buttons, move up and down, and
        ' four options for fittings, ordered parts, totals and position line.
        SettingsExportPartList.Text = newLanguage.SettingsExportPartListTitleLanguage
        SettingsExportPartList.ButtonX6.Text = newLanguage.ArtikelFormLoeschenLanguage
        SettingsExportPartList.ButtonX4.Text = newLanguage.SettingVerticalSichernLanguage
        SettingsExportPartList.ButtonX2.Text = newLanguage.SettingExportPartListNachObenLanguage
        SettingsExportPartList.ButtonX3.Text = newLanguage.SettingExportPartListNachUntenLanguage
        SettingsExportPartList.CheckBoxX1.Text = newLanguage.SettingExportPartListBeschlaegeLanguage
        SettingsExportPartList.CheckBoxX2.Text = newLanguage.SettingExportPartListBestellteileLanguage
        SettingsExportPartList.CheckBoxX3.Text = newLanguage.SettingExportPartListSummenLanguage
        SettingsExportPartList.CheckBoxX4.Text = newLanguage.SettingExportPartListPositionszeileLanguage
        ' The window titles of the end-of-cabinet, cabinet, back and area dialogs each come from
        ' their own member.
        SettingsEndOfCabinet.Text = newLanguage.SettingsEndOfCabinetTitleLanguage
        SettingsEndOfCabinet.ButtonX2.Text = newLanguage.SettingVerticalAbbrechenLanguage
        SettingsEndOfCabinet.ButtonX1.Text = newLanguage.SettingVerticalSichernLanguage
        SettingsCabinet.Text = newLanguage.SettingsCabinetTitleLanguage
        SettingsCabinet.ButtonX2.Text = newLanguage.SettingVerticalAbbrechenLanguage
        SettingsCabinet.ButtonX1.Text = newLanguage.SettingVerticalSichernLanguage
        SettingsBack.Text = newLanguage.SettingsBackTitleLanguage
        SettingsBack.ButtonX2.Text = newLanguage.SettingVerticalAbbrechenLanguage
        SettingsBack.ButtonX1.Text = newLanguage.SettingVerticalSichernLanguage
        SettingsArea.Text = newLanguage.SettingsAreaTitleLanguage
        SettingsArea.ButtonX2.Text = newLanguage.SettingVerticalAbbrechenLanguage
        SettingsArea.ButtonX1.Text = newLanguage.SettingVerticalSichernLanguage
        ' PlinthLegDetails is partly rewritten in a later block; after both blocks LabelX8,
        ' LabelX7, LabelX4, LabelX5 and ButtonX5 show the later values, while ButtonX1 and
        ' ButtonX2 keep the ones set here.
        PlinthLegDetails.Text = newLanguage.PlinthLegDetailsTitleLanguage
        PlinthLegDetails.LabelX8.Text = newLanguage.PlinthLegDetailsHoeheSockelfussLanguage
        PlinthLegDetails.LabelX7.Text = newLanguage.SlidingDoorBohrDurchmesserLanguage
        PlinthLegDetails.LabelX4.Text = newLanguage.SlidingDoorNutTiefeLanguage
        PlinthLegDetails.LabelX5.Text = newLanguage.SlidingDoorBohrDurchmesserLanguage
        PlinthLegDetails.ButtonX1.Text = newLanguage.ArtikelFormLoeschenLanguage
        PlinthLegDetails.ButtonX5.Text = newLanguage.SlidingDoorSichernLanguage
        PlinthLegDetails.ButtonX2.Text = newLanguage.SlidingDoorSchliessenLanguage


        ' Part-display tabs; the first tab reuses the material-only text from the main window's
        ' material combo.
        partDisplay.SuperTabItem1.Text = newLanguage.materialMaterial
        partDisplay.SuperTabItem2.Text = newLanguage.PartDisplayCNCLanguage
        partDisplay.SuperTabItem6.Text = newLanguage.PartDisplayPartlistLanguage
        partDisplay.SuperTabItem8.Text = newLanguage.PartDisplayEditorLanguage
        partDisplay.SuperTabItem7.Text = newLanguage.PartDisplayAllgemeinLanguage
        partDisplay.SuperTabItem3.Text = newLanguage.PartDisplayFormatLanguage
        partDisplay.SuperTabItem4.Text = newLanguage.PartDisplayNutLanguage
        partDisplay.SuperTabItem5.Text = newLanguage.PartDisplayBohrungLanguage
        ' Horizontal drilling options and output options for sorting, long side on X, subfolders
        ' and same-part filtering.
        partDisplay.CheckBoxX4.Text = newLanguage.PartDisplayHBohrungObenLanguage
        partDisplay.CheckBoxX8.Text = newLanguage.PartDisplayHBohrungUntenLanguage
        partDisplay.CheckBoxX9.Text = newLanguage.PartDisplayHBohrungSeparatLanguage
        partDisplay.CheckBoxX26.Text = newLanguage.checkboxAngularSawOwnFile
        partDisplay.CheckBoxX11.Text = newLanguage.PartDisplaySortNachMaterialLanguage
        partDisplay.CheckBoxX12.Text = newLanguage.PartDisplayLangeSeiteAnXLanguage
        partDisplay.CheckBoxX14.Text = newLanguage.PartDisplayKeineUnterverzeichnisseLanguage
        partDisplay.CheckBoxX27.Text = newLanguage.FilterSameparts
        partDisplay.LabelX28.Text = newLanguage.PartDisplayNaechsteNummerLanguage
        partDisplay.ButtonX1.Text = newLanguage.PartDisplayDruckenLanguage
        partDisplay.CheckBoxX2.Text = newLanguage.PartDisplayFormatCNCLanguage
        partDisplay.CheckBoxX5.Text = newLanguage.PartDisplayVorfraesenKAMLanguage
        partDisplay.CheckBoxX13.Text = newLanguage.PartDisplayNurTeileMitBearbeitungLanguage
        ' Allowance, tool and saw labels of the CNC settings.
        partDisplay.LabelX1.Text = newLanguage.PartDisplayMMZugabeLLanguage
        partDisplay.LabelX2.Text = newLanguage.PartDisplayMMZugabeBLanguage
        partDisplay.LabelX3.Text = newLanguage.PartDisplayWerkzeugnummerFraeserLanguage
        partDisplay.LabelX7.Text = newLanguage.PartDisplayGroesseFertigteilLanguage
        partDisplay.LabelX10.Text = newLanguage.PartDisplayZuschnittmassLanguage
        partDisplay.LabelX12.Text = newLanguage.PartDisplayZugabeBreiteLanguage
        partDisplay.LabelX11.Text = newLanguage.PartDisplayZugabeTiefeLanguage
        partDisplay.LabelX5.Text = newLanguage.PartDisplayToolNoSawLanguage
        partDisplay.LabelX30.Text = newLanguage.PartDisplayDiameterSawLanguage
        partDisplay.CheckBoxX15.Text = newLanguage.PartDisplayCornerContourSawLanguage
        partDisplay.LabelX6.Text = newLanguage.PartDisplayToolNoRouterLanguage
        partDisplay.LabelX4.Text = newLanguage.PartDisplayToolNoRebateRouterLanguage

        ' Joining, pocket-instead-of-drill and pocket-router labels; the trailing comments hold
        ' the English wording.
        partDisplay.LabelX25.Text = newLanguage.PartDisplayJoinTogetherUntilLanguage '"Joining lines:"
        partDisplay.LabelX26.Text = newLanguage.PartDisplayPocketInsteadOfDrillLanguage ' "Pocket Instead of Drill:"
        partDisplay.LabelX27.Text = newLanguage.PartDisplayToolNoRouterPocketLanguage '  "Tool No. Router Pocket:"
        ' The shape combo is emptied and refilled, so index 0 is always the circle and index 1 the
        ' rectangle in every language. Clearing the items also resets SelectedIndex to -1.
        partDisplay.ComboBoxEx1.Items.Clear()
        partDisplay.ComboBoxEx1.Items.Add(newLanguage.PartDisplayCircleLanguage)
        partDisplay.ComboBoxEx1.Items.Add(newLanguage.PartDisplayRectangleLanguage)
        partDisplay.LabelX13.Text = newLanguage.PartDisplayPosXLanguage
        partDisplay.LabelX14.Text = newLanguage.PartDisplayPosYLanguage
        partDisplay.LabelX15.Text = newLanguage.PartDisplayRadiusLanguage
        partDisplay.LabelX16.Text = newLanguage.PartDisplayDYLanguage

        partDisplay.LabelX29.Text = newLanguage.PartDisplayTiefeLanguage
        partDisplay.CheckBoxX1.Text = newLanguage.PartDisplayWireframeLanguage
        ' labelRadius and labelDX are stored as globals, while the Y counterpart is only written
        ' to LabelX16 on the form above.
        labelRadius = newLanguage.PartDisplayRadiusLanguage
        labelDX = newLanguage.PartDisplayDXLanguage

        ' These three texts are kept as globals before they are used on the buttons below.
        ButtonDatenExport = newLanguage.ButtonDatenExportLanguage
        ButtonDatenBib = newLanguage.ButtonDatenBibLanguage
        ButtonItems = newLanguage.ButtonItemsLanguage
        ' The three main-window buttons show each text followed by five "<" characters, so
        ' "Export" becomes "Export<<<<<". The suffix is fixed here and is not part of the stored
        ' globals.
        TelteDex2017.ButtonX2.Text = ButtonDatenExport & "<<<<<"
        TelteDex2017.ButtonX8.Text = ButtonItems & "<<<<<"
        TelteDex2017.ButtonX6.Text = ButtonDatenBib & "<<<<<"

        ' Hinge, file-name, special-shape, door-format, delete, left, right and rotate-connector
        ' texts of the part display.
        partDisplay.CheckBoxX20.Text = newLanguage.PartDisplayTopfbandvornLanguage
        partDisplay.CheckBoxX21.Text = newLanguage.PartDisplayTopfbandHintenLanguage
        partDisplay.CheckBoxX16.Text = newLanguage.PartDisplayIDDateinameLanguage
        partDisplay.CheckBoxX22.Text = newLanguage.PartDisplaySonderformenLanguage
        partDisplay.CheckBoxX18.Text = newLanguage.PartDisplayTuerErstFormatLanguage
        partDisplay.ButtonX7.Text = newLanguage.PartDisplayLoeschenLanguage
        partDisplay.LabelX31.Text = newLanguage.PartDisplayLinksLanguage
        partDisplay.LabelX32.Text = newLanguage.PartDisplayRechtsLanguage
        partDisplay.CheckBoxX19.Text = newLanguage.PartDisplayRotateConnectorsLanguage

        ' ButtonItem103_Aktualisieren is named without the newLanguage qualifier, so its value
        ' comes from what that name resolves to in this class, as with layoutWaehlen at the top.
        TelteDex2017.ButtonX3.Text = ButtonItem103_Aktualisieren

        ' BrararioPOINTSUse and BrararioPOINTS explanation labels.
        BrararioPOINTSUse.Label2.Text = newLanguage.msgOurGoal2Language
        BrararioPOINTSUse.Label3.Text = newLanguage.msgReducePercent3Language
        BrararioPOINTSUse.Label7.Text = newLanguage.msgReducePercent7Language
        BrararioPOINTSUse.Label8.Text = newLanguage.msgEnterTimeSaved8Language
        BrararioPOINTSUse.Label9.Text = newLanguage.msgEnterSavePoints9Language
        BrararioPOINTS.Label2.Text = newLanguage.msgEnterCodeLanguage
        ' Article form: type checkboxes for material, veneer, surface, edge and rotatable, then
        ' the field labels and save and delete buttons.
        MaterialArtikel.CheckBoxX1.Text = newLanguage.ArtikelFormMaterialLanguage
        MaterialArtikel.CheckBoxX2.Text = newLanguage.ArtikelFormFurnierLanguage
        MaterialArtikel.CheckBoxX3.Text = newLanguage.ArtikelFormOberflaecheLanguage
        MaterialArtikel.CheckBoxX4.Text = newLanguage.ArtikelFormKanteLanguage
        MaterialArtikel.CheckBoxX5.Text = newLanguage.ArtikelFormDrehbarLanguage
        MaterialArtikel.LabelX24.Text = newLanguage.ArtikelFormNameLanguage
        MaterialArtikel.LabelX1.Text = newLanguage.ArtikelFormBeschreibungLanguage
        MaterialArtikel.LabelX2.Text = newLanguage.ArtikelFormDickeLanguage
        MaterialArtikel.LabelX3.Text = newLanguage.ArtikelFormPreisLanguage
        MaterialArtikel.LabelX4.Text = newLanguage.ArtikelFormGewichtLanguage
        MaterialArtikel.LabelX5.Text = newLanguage.ArtikelFormTexturLanguage
        MaterialArtikel.LabelX7.Text = newLanguage.ArtikelFormRohlaengeLanguage
        MaterialArtikel.LabelX8.Text = newLanguage.ArtikelFormRohbreiteLanguage
        MaterialArtikel.ButtonX1.Text = newLanguage.ArtikelFormSpeichernLanguage
        MaterialArtikel.ButtonX3.Text = newLanguage.ArtikelFormLoeschenLanguage

        ' Material-set form; its four edge labels reuse the part-list edge header texts, so they
        ' match the part-list columns word for word.
        Materialset.LabelX24.Text = newLanguage.ArtikelFormNameLanguage
        Materialset.LabelX17.Text = newLanguage.ArtikelFormMaterialLanguage
        Materialset.LabelX1.Text = newLanguage.ArtikelFormDickeLanguage
        Materialset.LabelX18.Text = newLanguage.ArtikelFormFurnierLanguage
        Materialset.LabelX19.Text = newLanguage.ArtikelFormOberflaecheLanguage
        Materialset.LabelX20.Text = newLanguage.partListHeaderEdgeFrontNameLanguage
        Materialset.LabelX21.Text = newLanguage.partListHeaderEdgeBackNameLanguage
        Materialset.LabelX22.Text = newLanguage.partListHeaderEdgeLeftNameLanguage
        Materialset.LabelX23.Text = newLanguage.partListHeaderEdgeRightNameLanguage
        Materialset.ButtonX3.Text = newLanguage.ArtikelFormSpeichernLanguage
        Materialset.ButtonX1.Text = newLanguage.ArtikelFormLoeschenLanguage
        Materialset.ButtonX7.Text = newLanguage.MaterialsetFormAutoLanguage


        ' Settings-dialog texts start here. Most come in pairs, a ...Const label and a
        ' ...Hilfe1Const help text, and choice fields add Hilfe0, Hilfe2 and higher entries for
        ' the option lines. They are plain globals, so a dialog that copied them before this call
        ' keeps the old wording.
        SettingsAreaText_RuecksprungVornConst = newLanguage.SettingsAreaText_RuecksprungVorn
        SettingsAreaText_RuecksprungVornHilfe1Const = newLanguage.SettingsAreaText_RuecksprungVornHilfe1
        SettingsAreaText_RuecksprungHintenConst = newLanguage.SettingsAreaText_RuecksprungHinten
        SettingsAreaText_RuecksprungHintenHilfe1Const = newLanguage.SettingsAreaText_RuecksprungHintenHilfe1
        SettingsAreaText_RuecksprungObenConst = newLanguage.SettingsAreaText_RuecksprungOben
        SettingsAreaText_RuecksprungObenHilfe1Const = newLanguage.SettingsAreaText_RuecksprungObenHilfe1
        SettingsAreaText_AbstBodenConst = newLanguage.SettingsAreaText_AbstBoden
        SettingsAreaText_AbstBodenHilfe1Const = newLanguage.SettingsAreaText_AbstBodenHilfe1
        SettingsAreaText_AbstOberkanteConst = newLanguage.SettingsAreaText_AbstOberkante
        SettingsAreaText_AbstOberkanteHilfe1Const = newLanguage.SettingsAreaText_AbstOberkanteHilfe1
        SettingsAreaText_BreiteConst = newLanguage.SettingsAreaText_Breite
        SettingsAreaText_BreiteHilfe1Const = newLanguage.SettingsAreaText_BreiteHilfe1
        SettingsAreaText_UeberstandSeiteVornConst = newLanguage.SettingsAreaText_UeberstandSeiteVorn
        SettingsAreaText_UeberstandSeiteVornHilfe1Const = newLanguage.SettingsAreaText_UeberstandSeiteVornHilfe1
        SettingsAreaText_UeberstandSeiteHintenConst = newLanguage.SettingsAreaText_UeberstandSeiteHinten
        SettingsAreaText_UeberstandSeiteHintenHilfe1Const = newLanguage.SettingsAreaText_UeberstandSeiteHintenHilfe1
        SettingsAreaText_HoeheConst = newLanguage.SettingsAreaText_Hoehe
        SettingsAreaText_HoeheHilfe1Const = newLanguage.SettingsAreaText_HoeheHilfe1
        SettingsAreaText_UeberstandBodenVornConst = newLanguage.SettingsAreaText_UeberstandBodenVorn
        SettingsAreaText_UeberstandBodenVornHilfe1Const = newLanguage.SettingsAreaText_UeberstandBodenVornHilfe1
        SettingsAreaText_UeberstandBodenHintenConst = newLanguage.SettingsAreaText_UeberstandBodenHinten
        SettingsAreaText_UeberstandBodenHintenHilfe1Const = newLanguage.SettingsAreaText_UeberstandBodenHintenHilfe1
        SettingsAreaText_AbstandRWConst = newLanguage.SettingsAreaText_AbstandRW
        SettingsAreaText_AbstandRWHilfe1Const = newLanguage.SettingsAreaText_AbstandRWHilfe1
        SettingsAreaText_RuecksprungTeilConst = newLanguage.SettingsAreaText_RuecksprungTeil
        SettingsAreaText_RuecksprungTeilHilfe1Const = newLanguage.SettingsAreaText_RuecksprungTeilHilfe1
        SettingsAreaText_RuecksprungInnenConst = newLanguage.SettingsAreaText_RuecksprungInnen
        SettingsAreaText_RuecksprungInnenHilfe1Const = newLanguage.SettingsAreaText_RuecksprungInnenHilfe1
        SettingsAreaText_AnzahlMSConst = newLanguage.SettingsAreaText_AnzahlMS
        SettingsAreaText_AnzahlMSHilfe1Const = newLanguage.SettingsAreaText_AnzahlMSHilfe1
        SettingsAreaText_AnzahlZBConst = newLanguage.SettingsAreaText_AnzahlZB
        SettingsAreaText_AnzahlZBHilfe1Const = newLanguage.SettingsAreaText_AnzahlZBHilfe1
        SettingsAreaText_AnzahlFBConst = newLanguage.SettingsAreaText_AnzahlFB
        SettingsAreaText_AnzahlFBHilfe1Const = newLanguage.SettingsAreaText_AnzahlFBHilfe1
        ' The top-floor label of the area settings takes the part name for the top floor rather
        ' than a settings member.
        SettingsAreaText_BodenObenConst = newLanguage.nameBodenObenLanguage
        SettingsAreaText_TraverseVornConst = newLanguage.SettingsAreaText_TraverseVorn
        SettingsAreaText_BreiteTraverseVornConst = newLanguage.SettingsAreaText_BreiteTraverseVorn
        SettingsAreaText_BreiteTraverseVornHilfe1Const = newLanguage.SettingsAreaText_BreiteTraverseVornHilfe1
        SettingsAreaText_TraverseHintenConst = newLanguage.SettingsAreaText_TraverseHinten
        SettingsAreaText_BreiteTraverseHintenConst = newLanguage.SettingsAreaText_BreiteTraverseHinten
        SettingsAreaText_BreiteTraverseHintenHilfe1Const = newLanguage.SettingsAreaText_BreiteTraverseHintenHilfe1
        SettingsAreaText_FronttypConst = newLanguage.SettingsAreaText_Fronttyp
        SettingsAreaText_UeberstandFrontObenConst = newLanguage.SettingsAreaText_UeberstandFrontOben
        SettingsAreaText_UeberstandFrontObenHilfe1Const = newLanguage.SettingsAreaText_UeberstandFrontObenHilfe1
        SettingsAreaText_UeberstandFrontUntenConst = newLanguage.SettingsAreaText_UeberstandFrontUnten
        SettingsAreaText_UeberstandFrontUntenHilfe1Const = newLanguage.SettingsAreaText_UeberstandFrontUntenHilfe1
        SettingsAreaText_UeberstandFrontRechtsConst = newLanguage.SettingsAreaText_UeberstandFrontRechts
        SettingsAreaText_UeberstandFrontRechtsHilfe1Const = newLanguage.SettingsAreaText_UeberstandFrontRechtsHilfe1
        SettingsAreaText_UeberstandFrontLinksConst = newLanguage.SettingsAreaText_UeberstandFrontLinks
        SettingsAreaText_UeberstandFrontLinksHilfe1Const = newLanguage.SettingsAreaText_UeberstandFrontLinksHilfe1
        SettingsAreaText_SchubladenbeschlagConst = newLanguage.SettingsAreaText_Schubladenbeschlag
        SettingsAreaText_SchubladenbeschlagHilfe1Const = newLanguage.SettingsAreaText_SchubladenbeschlagHilfe1
        SettingsAreaText_NameBereichConst = newLanguage.SettingsAreaText_NameBereich
        SettingsAreaText_NameBereichHilfe1Const = newLanguage.SettingsAreaText_NameBereichHilfe1

        ' Cabinet-settings labels and help texts for wall, distances, size, corner construction,
        ' overlaps and plinth.
        SettingsCabinetText_WandConst = newLanguage.SettingsCabinetText_Wand
        SettingsCabinetText_AbstLinksConst = newLanguage.SettingsCabinetText_AbstLinks
        SettingsCabinetText_AbstLinksHilfe1Const = newLanguage.SettingsCabinetText_AbstLinksHilfe1
        SettingsCabinetText_AbstuntenConst = newLanguage.SettingsCabinetText_Abstunten
        SettingsCabinetText_AbstuntenHilfe1Const = newLanguage.SettingsCabinetText_AbstuntenHilfe1
        SettingsCabinetText_AbstHintenConst = newLanguage.SettingsCabinetText_AbstHinten
        SettingsCabinetText_AbstHintenHilfe1Const = newLanguage.SettingsCabinetText_AbstHintenHilfe1
        SettingsCabinetText_BreiteConst = newLanguage.SettingsCabinetText_Breite
        SettingsCabinetText_BreiteHilfe1Const = newLanguage.SettingsCabinetText_BreiteHilfe1
        SettingsCabinetText_HoeheConst = newLanguage.SettingsCabinetText_Hoehe
        SettingsCabinetText_HoeheHilfe1Const = newLanguage.SettingsCabinetText_HoeheHilfe1
        SettingsCabinetText_TiefeConst = newLanguage.SettingsCabinetText_Tiefe
        SettingsCabinetText_TiefeHilfe1Const = newLanguage.SettingsCabinetText_TiefeHilfe1
        SettingsCabinetText_KonstruktionEckConst = newLanguage.SettingsCabinetText_KonstruktionEck
        SettingsCabinetText_UeberstandEckConst = newLanguage.SettingsCabinetText_UeberstandEck
        SettingsCabinetText_UeberstandEckHilfe1Const = newLanguage.SettingsCabinetText_UeberstandEckHilfe1
        SettingsCabinetText_UeberstandVornConst = newLanguage.SettingsCabinetText_UeberstandVorn
        SettingsCabinetText_UeberstandVornHilfe1Const = newLanguage.SettingsCabinetText_UeberstandVornHilfe1
        SettingsCabinetText_UeberstandHintenConst = newLanguage.SettingsCabinetText_UeberstandHinten
        SettingsCabinetText_UeberstandHintenHilfe1Const = newLanguage.SettingsCabinetText_UeberstandHintenHilfe1
        SettingsCabinetText_SockelConst = newLanguage.SettingsCabinetText_Sockel
        SettingsCabinetText_HoeheSockelConst = newLanguage.SettingsCabinetText_HoeheSockel
        SettingsCabinetText_HoeheSockelHilfe1Const = newLanguage.SettingsCabinetText_HoeheSockelHilfe1

        ' End-of-cabinet form, leg length and leg depth.
        SettingsEndOfCabinetText_FormConst = newLanguage.SettingsEndOfCabinetText_Form
        SettingsEndOfCabinetText_LaengeSchenkelConst = newLanguage.SettingsEndOfCabinetText_LaengeSchenkel
        SettingsEndOfCabinetText_LaengeSchenkelHilfe1Const = newLanguage.SettingsEndOfCabinetText_LaengeSchenkelHilfe1
        SettingsEndOfCabinetText_TiefeSchenkelConst = newLanguage.SettingsEndOfCabinetText_TiefeSchenkel
        SettingsEndOfCabinetText_TiefeSchenkelHilfe1Const = newLanguage.SettingsEndOfCabinetText_TiefeSchenkelHilfe1

        ' Middle-side construction at top and bottom, panel count and offset; the offset help ends
        ' in Hilfe rather than Hilfe1.
        SettingsVerticalText_KonstruktionObenConst = newLanguage.SettingsVerticalText_KonstruktionOben
        SettingsVerticalText_KonstruktionUntenConst = newLanguage.SettingsVerticalText_KonstruktionUnten
        SettingsVerticalText_AnzahlPlattenConst = newLanguage.SettingsVerticalText_AnzahlPlatten
        SettingsVerticalText_AnzahlPlattenHilfe1Const = newLanguage.SettingsVerticalText_AnzahlPlattenHilfe1
        SettingsVerticalText_OffsetAtVerticalConst = newLanguage.SettingsVerticalText_OffsetAtVertical
        SettingsVerticalText_OffsetAtVerticalHilfeConst = newLanguage.SettingsVerticalText_OffsetAtVerticalHilfe

        SettingsFrontText_HeightConst = newLanguage.SettingsFrontText_Height
        SettingsFrontText_HeightHilfe1Const = newLanguage.SettingsFrontText_HeightHilfe1
        SettingsFrontText_UeberstandObenConst = newLanguage.SettingsFrontText_UeberstandOben
        SettingsFrontText_UeberstandObenHilfe1Const = newLanguage.SettingsFrontText_UeberstandObenHilfe1
        SettingsFrontText_UeberstandUntenConst = newLanguage.SettingsFrontText_UeberstandUnten
        SettingsFrontText_UeberstandUntenHilfe1Const = newLanguage.SettingsFrontText_UeberstandUntenHilfe1
        SettingsFrontText_UeberstandLinksConst = newLanguage.SettingsFrontText_UeberstandLinks
        SettingsFrontText_UeberstandLinksHilfe1Const = newLanguage.SettingsFrontText_UeberstandLinksHilfe1
        SettingsFrontText_UeberstandRechtsConst = newLanguage.SettingsFrontText_UeberstandRechts
        SettingsFrontText_UeberstandRechtsHilfe1Const = newLanguage.SettingsFrontText_UeberstandRechtsHilfe1
        SettingsFrontText_InOnlayConst = newLanguage.SettingsFrontText_InOnlay
        SettingsFrontText_InOnlayHilfe0Const = newLanguage.SettingsFrontText_InOnlayHilfe0
        SettingsFrontText_InOnlayHilfe1Const = newLanguage.SettingsFrontText_InOnlayHilfe1
        SettingsFrontText_HandleConst = newLanguage.SettingsFrontText_Handle
        SettingsFrontText_HandleHilfe0Const = newLanguage.SettingsFrontText_HandleHilfe0
        SettingsFrontText_HandleHilfe1Const = newLanguage.SettingsFrontText_HandleHilfe1
        SettingsFrontText_HandleHilfe2Const = newLanguage.SettingsFrontText_HandleHilfe2
        SettingsFrontText_HandleHilfe3Const = newLanguage.SettingsFrontText_HandleHilfe3
        SettingsFrontText_HandleHilfe4Const = newLanguage.SettingsFrontText_HandleHilfe4
        SettingsFrontText_HandleSizeConst = newLanguage.SettingsFrontText_HandleSize
        SettingsFrontText_HandleSizeHilfe1Const = newLanguage.SettingsFrontText_HandleSizeHilfe1
        SettingsFrontText_HandleDistHorizontalConst = newLanguage.SettingsFrontText_HandleDistHorizontal
        SettingsFrontText_HandleDistHorizontalHilfe1Const = newLanguage.SettingsFrontText_HandleDistHorizontalHilfe1
        SettingsFrontText_HandleDistVerticalConst = newLanguage.SettingsFrontText_HandleDistVertical
        SettingsFrontText_HandleDistVerticalHilfe1Const = newLanguage.SettingsFrontText_HandleDistVerticalHilfe1

        SettingsAreaText_BodenObenHilfe0Const = newLanguage.SettingsAreaText_BodenObenHilfe0
        SettingsAreaText_BodenObenHilfe2Const = newLanguage.SettingsAreaText_BodenObenHilfe2
        SettingsAreaText_BodenObenHilfe3Const = newLanguage.SettingsAreaText_BodenObenHilfe3
        SettingsAreaText_BodenObenHilfe4Const = newLanguage.SettingsAreaText_BodenObenHilfe4
        SettingsAreaText_BodenUntenHilfe0Const = newLanguage.SettingsAreaText_BodenUntenHilfe0
        SettingsAreaText_BodenUntenHilfe2Const = newLanguage.SettingsAreaText_BodenUntenHilfe2
        SettingsAreaText_BodenUntenHilfe3Const = newLanguage.SettingsAreaText_BodenUntenHilfe3
        SettingsAreaText_BodenUntenHilfe4Const = newLanguage.SettingsAreaText_BodenUntenHilfe4
        SettingsAreaText_BodenObenHilfe5Const = "3 - " & newLanguage.nameFachBodenLanguage
        ' With "Shelf" and "Connector" this line reads "4 - Shelf (Connector)".
        SettingsAreaText_BodenObenHilfe6Const = "4 - " & newLanguage.nameFachBodenLanguage & " (" & newLanguage.detailsVerbinder & ")"
        ' With "Shelf", "Middle shelf", "Straight" and "L shape" the result is "5 - Shelf/Middle
        ' shelf : Straight (L shape)"; separators, spaces and brackets are literals.
        SettingsAreaText_BodenObenHilfe7Const = "5 - " & newLanguage.nameFachBodenLanguage & "/" & newLanguage.nameZwischenBodenLanguage & " : " & newLanguage.ButtonItem62_Gerade & " (" & newLanguage.CornerCabinetL & ")"
        SettingsAreaText_BodenObenHilfe8Const = "6 - " & newLanguage.nameFachBodenLanguage & " : " & newLanguage.CornerCabinetAngle
        SettingsAreaText_TraverseVornHilfe0Const = newLanguage.SettingsAreaText_TraverseVornHilfe0
        SettingsAreaText_TraverseVornHilfe2Const = newLanguage.SettingsAreaText_TraverseVornHilfe2
        SettingsAreaText_TraverseVornHilfe3Const = newLanguage.SettingsAreaText_TraverseVornHilfe3
        SettingsAreaText_TraverseVornHilfe4Const = newLanguage.SettingsAreaText_TraverseVornHilfe4
        ' Built from the nameKlappe global assigned above rather than from newLanguage, so it
        ' depends on that earlier assignment; with "Flap" it reads "3 - Flap".
        SettingsAreaText_TraverseVornHilfe5Const = "3 - " & nameKlappe
        SettingsAreaText_TraverseHintenHilfe0Const = newLanguage.SettingsAreaText_TraverseHintenHilfe0
        SettingsAreaText_TraverseHintenHilfe2Const = newLanguage.SettingsAreaText_TraverseHintenHilfe2
        SettingsAreaText_TraverseHintenHilfe3Const = newLanguage.SettingsAreaText_TraverseHintenHilfe3
        SettingsAreaText_TraverseHintenHilfe4Const = newLanguage.SettingsAreaText_TraverseHintenHilfe4
        SettingsAreaText_FronttypHilfe0Const = newLanguage.SettingsAreaText_FronttypHilfe0
        SettingsAreaText_FronttypHilfe2Const = newLanguage.SettingsAreaText_FronttypHilfe2
        SettingsAreaText_FronttypHilfe3Const = newLanguage.SettingsAreaText_FronttypHilfe3

        ' Help lines for the wall, corner construction and plinth choices of the cabinet settings.
        SettingsCabinetText_WandHilfe0Const = newLanguage.SettingsCabinetText_WandHilfe0
        SettingsCabinetText_WandHilfe2Const = newLanguage.SettingsCabinetText_WandHilfe2
        SettingsCabinetText_WandHilfe3Const = newLanguage.SettingsCabinetText_WandHilfe3
        SettingsCabinetText_WandHilfe4Const = newLanguage.SettingsCabinetText_WandHilfe4
        SettingsCabinetText_KonstruktionEckHilfe0Const = newLanguage.SettingsCabinetText_KonstruktionEckHilfe0
        SettingsCabinetText_KonstruktionEckHilfe2Const = newLanguage.SettingsCabinetText_KonstruktionEckHilfe2
        SettingsCabinetText_KonstruktionEckHilfe3Const = newLanguage.SettingsCabinetText_KonstruktionEckHilfe3
        SettingsCabinetText_KonstruktionEckHilfe4Const = newLanguage.SettingsCabinetText_KonstruktionEckHilfe4
        SettingsCabinetText_SockelHilfe0Const = newLanguage.SettingsCabinetText_SockelHilfe0
        SettingsCabinetText_SockelHilfe2Const = newLanguage.SettingsCabinetText_SockelHilfe2
        SettingsCabinetText_SockelHilfe3Const = newLanguage.SettingsCabinetText_SockelHilfe3
        SettingsCabinetText_SockelHilfe4Const = newLanguage.SettingsCabinetText_SockelHilfe4
        SettingsCabinetText_SockelHilfe5Const = newLanguage.SettingsCabinetText_SockelHilfe5
        SettingsCabinetText_SockelHilfe6Const = newLanguage.SettingsCabinetText_SockelHilfe6

        ' End-of-cabinet form help, then the middle-side construction help for top and bottom.
        SettingsEndOfCabinetText_FormHilfe0Const = newLanguage.SettingsEndOfCabinetText_FormHilfe0
        SettingsEndOfCabinetText_FormHilfe2Const = newLanguage.SettingsEndOfCabinetText_FormHilfe2
        SettingsEndOfCabinetText_FormHilfe3Const = newLanguage.SettingsEndOfCabinetText_FormHilfe3
        SettingsEndOfCabinetText_FormHilfe4Const = newLanguage.SettingsEndOfCabinetText_FormHilfe4

        SettingsVerticalText_KonstruktionObenHilfe0Const = newLanguage.SettingsVerticalText_KonstruktionObenHilfe0
        SettingsVerticalText_KonstruktionObenHilfe2Const = newLanguage.SettingsVerticalText_KonstruktionObenHilfe2
        SettingsVerticalText_KonstruktionObenHilfe3Const = newLanguage.SettingsVerticalText_KonstruktionObenHilfe3
        SettingsVerticalText_KonstruktionObenHilfe4Const = newLanguage.SettingsVerticalText_KonstruktionObenHilfe4
        SettingsVerticalText_KonstruktionUntenhilfe0Const = newLanguage.SettingsVerticalText_KonstruktionUntenhilfe0
        SettingsVerticalText_KonstruktionUntenhilfe2Const = newLanguage.SettingsVerticalText_KonstruktionUntenhilfe2
        SettingsVerticalText_KonstruktionUntenhilfe3Const = newLanguage.SettingsVerticalText_KonstruktionUntenhilfe3
        SettingsVerticalText_KonstruktionUntenhilfe4Const = newLanguage.SettingsVerticalText_KonstruktionUntenhilfe4


        ' End-of-cabinet side distance.
        SettingsEndOfCabinetText_DistSeiteConst = newLanguage.SettingsEndOfCabinetText_DistSeite
        SettingsEndOfCabinetText_DistSeiteHilfe1Const = newLanguage.SettingsEndOfCabinetText_DistSeiteHilfe1

        ' SettingsAreaText_RWwegConst is set here and may be changed again by the INI check at the
        ' end of the method.
        SettingsAreaText_RWwegConst = newLanguage.SettingsAreaText_RWweg
        SettingsAreaText_RWwegHilfe0Const = newLanguage.SettingsAreaText_RWwegHilfe0
        SettingsAreaText_RWwegHilfe2Const = newLanguage.SettingsAreaText_RWwegHilfe2
        SettingsAreaText_RWwegHilfe3Const = newLanguage.SettingsAreaText_RWwegHilfe3

        ' Hinge distances from bottom and top, maximum distance and added width.
        SettingsFrontText_HingeDistBottomConst = newLanguage.SettingsFrontText_HingeDistBottom
        SettingsFrontText_HingeDistBottomHilfe1Const = newLanguage.SettingsFrontText_HingeDistBottomHilfe1
        SettingsFrontText_HingeDistTopConst = newLanguage.SettingsFrontText_HingeDistTop
        SettingsFrontText_HingeDistTopHilfe1Const = newLanguage.SettingsFrontText_HingeDistTopHilfe1
        SettingsFrontText_HingeMaxDistConst = newLanguage.SettingsFrontText_HingeMaxDist
        SettingsFrontText_HingeMaxDistHilfe1Const = newLanguage.SettingsFrontText_HingeMaxDistHilfe1

        SettingsFrontText_HingeAddedWidthConst = newLanguage.SettingsFrontText_HingeAddedWidth
        SettingsFrontText_HingeAddedWidthHilfe1Const = newLanguage.SettingsFrontText_HingeAddedWidthHilfe1

        SettingsFrontText_DrawerWoodTypeConst = newLanguage.SettingsFrontText_DrawerWoodType
        SettingsFrontText_DrawerWoodTypeHilfe0Const = newLanguage.SettingsFrontText_DrawerWoodTypeHilfe0
        SettingsFrontText_DrawerWoodTypeHilfe1Const = newLanguage.SettingsFrontText_DrawerWoodTypeHilfe1
        SettingsFrontText_DrawerWoodTypeHilfe2Const = newLanguage.SettingsFrontText_DrawerWoodTypeHilfe2
        SettingsFrontText_DrawerWoodTypeHilfe3Const = newLanguage.SettingsFrontText_DrawerWoodTypeHilfe3
        SettingsFrontText_DrawerWoodTypeHilfe4Const = newLanguage.SettingsFrontText_DrawerWoodTypeHilfe4
        SettingsFrontText_GapBottomConst = newLanguage.SettingsFrontText_GapBottom
        SettingsFrontText_GapTopConst = newLanguage.SettingsFrontText_GapTop
        SettingsFrontText_GapLeftConst = newLanguage.SettingsFrontText_GapLeft
        SettingsFrontText_GapRightConst = newLanguage.SettingsFrontText_GapRight
        SettingsFrontText_GapInsideConst = newLanguage.SettingsFrontText_GapInside
        SettingsFrontText_GapInside2MSConst = newLanguage.SettingsFrontText_GapInside2MS
        SettingsFrontText_GapBottomHilfe1Const = newLanguage.SettingsFrontText_GapBottomHilfe1
        SettingsFrontText_GapTopHilfe1Const = newLanguage.SettingsFrontText_GapTopHilfe1
        SettingsFrontText_GapLeftHilfe1Const = newLanguage.SettingsFrontText_GapLeftHilfe1
        SettingsFrontText_GapRightHilfe1Const = newLanguage.SettingsFrontText_GapRightHilfe1
        SettingsFrontText_GapInsideHilfe1Const = newLanguage.SettingsFrontText_GapInsideHilfe1
        SettingsFrontText_GapInside2MSHilfe1Const = newLanguage.SettingsFrontText_GapInside2MSHilfe1


        ' Handle maximum Z position and maximum width on drawers.
        SettingsFrontText_HandleMaxPosZConst = newLanguage.SettingsFrontText_HandleMaxPosZ
        SettingsFrontText_HandleMaxPosZHilfe1Const = newLanguage.SettingsFrontText_HandleMaxPosZHilfe1
        SettingsFrontText_HandleMaxWidthDrawerConst = newLanguage.SettingsFrontText_HandleMaxWidthDrawer
        SettingsFrontText_HandleMaxWidthDrawerHilfe1Const = newLanguage.SettingsFrontText_HandleMaxWidthDrawerHilfe1

        ' Hole-row settings: distances, depth, diameter, maximum depth and third-row position.
        SettingsCabinetText_RoHDistBottomConst = newLanguage.SettingsCabinetText_RoHDistBottom
        SettingsCabinetText_RoHDistBottomHilfe1Const = newLanguage.SettingsCabinetText_RoHDistBottomHilfe1
        SettingsCabinetText_RoHDistTopConst = newLanguage.SettingsCabinetText_RoHDistTop
        SettingsCabinetText_RoHDistTopHilfe1Const = newLanguage.SettingsCabinetText_RoHDistTopHilfe1
        SettingsCabinetText_RoHDistFrontConst = newLanguage.SettingsCabinetText_RoHDistFront
        SettingsCabinetText_RoHDistFrontHilfe1Const = newLanguage.SettingsCabinetText_RoHDistFrontHilfe1
        SettingsCabinetText_RoHDistBackConst = newLanguage.SettingsCabinetText_RoHDistBack
        SettingsCabinetText_RoHDistBackHilfe1Const = newLanguage.SettingsCabinetText_RoHDistBackHilfe1
        SettingsCabinetText_RoHDepthConst = newLanguage.SettingsCabinetText_RoHDepth
        SettingsCabinetText_RoHDepthHilfe1Const = newLanguage.SettingsCabinetText_RoHDepthHilfe1
        SettingsCabinetText_RoHDiameterConst = newLanguage.SettingsCabinetText_RoHDiameter
        SettingsCabinetText_RoHDiameterHilfe1Const = newLanguage.SettingsCabinetText_RoHDiameterHilfe1
        SettingsCabinetText_RoHMaxDepthConst = newLanguage.SettingsCabinetText_RoHMaxDepth
        SettingsCabinetText_RoHMaxDepthHilfe1Const = newLanguage.SettingsCabinetText_RoHMaxDepthHilfe1

        SettingsCabinetText_RoHPosRow3Const = newLanguage.SettingsCabinetText_RoHPosRow3
        SettingsCabinetText_RoHPosRow3Hilfe1Const = newLanguage.SettingsCabinetText_RoHPosRow3Hilfe1
        SettingsCabinetText_RoHInBackWidth = newLanguage.SettingsCabinetText_RoHInBack
        SettingsCabinetText_RoHInBackHilfe1Const = newLanguage.SettingsCabinetText_RoHInBackHilfe1
        SettingsCabinetText_RoHRefToBottom = newLanguage.SettingsCabinetText_RoHRefToBottom
        SettingsCabinetText_RoHRefToBottomHilfe1Const = newLanguage.SettingsCabinetText_RoHRefToBottomHilfe1
        SettingsCabinetText_RoHEqualDistConst = newLanguage.SettingsCabinetText_RoHEqualDist
        ' The two help texts are joined with vbNewLine, a carriage return plus line feed, so "A"
        ' and "B" become "A", a line break, then "B", shown on two lines.
        SettingsCabinetText_RoHEqualDistHilfe1 = newLanguage.SettingsCabinetText_RoHEqualDistHilfe1 & vbNewLine & newLanguage.SettingsCabinetText_RoHEqualDistHilfe2

        ' Wooden-drawer height, depth, maximum height and bottom distance, each with one help
        ' text.
        SettingsFrontText_DrawerWoodHeightConst = newLanguage.SettingsFrontText_DrawerWoodHeight
        SettingsFrontText_DrawerHeightHilfe0Const = newLanguage.SettingsFrontText_DrawerHeightHilfe0
        SettingsFrontText_DrawerWoodDepthConst = newLanguage.SettingsFrontText_DrawerWoodDepth
        SettingsFrontText_DrawerDepthHilfe0Const = newLanguage.SettingsFrontText_DrawerDepthHilfe0
        SettingsFrontText_DrawerWoodMaxHeightConst = newLanguage.SettingsFrontText_DrawerWoodMaxHeight
        SettingsFrontText_DrawerMaxHeightHilfe0Const = newLanguage.SettingsFrontText_DrawerMaxHeightHilfe0
        SettingsFrontText_DrawerWoodDistBottomConst = newLanguage.SettingsFrontText_DrawerWoodDistBottom
        SettingsFrontText_DrawerDistBottomHilfe0Const = newLanguage.SettingsFrontText_DrawerDistBottomHilfe0

        ' Plinth height, distances and the four plinth parts, each with a help text.
        SettingsPlinth_HeightConst = newLanguage.SettingsPlinth_Height
        SettingsPlinth_HeightHilfe1Const = newLanguage.SettingsPlinth_HeightHilfe1
        SettingsPlinth_DistLeftConst = newLanguage.SettingsPlinth_DistLeft
        SettingsPlinth_DistLeftHilfe1Const = newLanguage.SettingsPlinth_DistLeftHilfe1
        SettingsPlinth_DistRightConst = newLanguage.SettingsPlinth_DistRight
        SettingsPlinth_DistRightHilfe1Const = newLanguage.SettingsPlinth_DistRightHilfe1
        SettingsPlinth_DistFrontConst = newLanguage.SettingsPlinth_DistFront
        SettingsPlinth_DistFrontHilfe1Const = newLanguage.SettingsPlinth_DistFrontHilfe1
        SettingsPlinth_DistBackConst = newLanguage.SettingsPlinth_DistBack
        SettingsPlinth_DistBackHilfe1Const = newLanguage.SettingsPlinth_DistBackHilfe1
        SettingsPlinth_PartLeftConst = newLanguage.SettingsPlinth_PartLeft
        SettingsPlinth_PartLeftHilfe1Const = newLanguage.SettingsPlinth_PartLeftHilfe1
        SettingsPlinth_PartRightConst = newLanguage.SettingsPlinth_PartRight
        SettingsPlinth_PartRightHilfe1Const = newLanguage.SettingsPlinth_PartRightHilfe1
        SettingsPlinth_PartFrontConst = newLanguage.SettingsPlinth_PartFront
        SettingsPlinth_PartFrontHilfe1Const = newLanguage.SettingsPlinth_PartFrontHilfe1
        SettingsPlinth_PartBackConst = newLanguage.SettingsPlinth_PartBack
        SettingsPlinth_PartBackHilfe1Const = newLanguage.SettingsPlinth_PartBackHilfe1

        ' Plinth-leg settings; center-from has two help lines and leg-under-vertical has three.
        SettingsPlinthlegsConst = newLanguage.SettingsPlinthlegs
        SettingsPlinthlegsHilfe1Const = newLanguage.SettingsPlinthlegsHilfe1
        SettingsPlinthleg_DistLeftConst = newLanguage.SettingsPlinthleg_DistLeft
        SettingsPlinthleg_DistLeftHilfe1Const = newLanguage.SettingsPlinthleg_DistLeftHilfe1
        SettingsPlinthleg_DistRightConst = newLanguage.SettingsPlinthleg_DistRight
        SettingsPlinthleg_DistRightHilfe1Const = newLanguage.SettingsPlinthleg_DistRightHilfe1
        SettingsPlinthleg_DistFrontConst = newLanguage.SettingsPlinthleg_DistFront
        SettingsPlinthleg_DistFrontHilfe1Const = newLanguage.SettingsPlinthleg_DistFrontHilfe1
        SettingsPlinthleg_DistBackConst = newLanguage.SettingsPlinthleg_DistBack
        SettingsPlinthleg_DistBackHilfe1Const = newLanguage.SettingsPlinthleg_DistBackHilfe1
        SettingsPlinthleg_FrontLeftConst = newLanguage.SettingsPlinthleg_FrontLeft
        SettingsPlinthleg_FrontLeftHilfe1Const = newLanguage.SettingsPlinthleg_FrontLeftHilfe1
        SettingsPlinthleg_FrontRightConst = newLanguage.SettingsPlinthleg_FrontRight
        SettingsPlinthleg_FrontRightHilfe1Const = newLanguage.SettingsPlinthleg_FrontRightHilfe1
        SettingsPlinthleg_BackRightConst = newLanguage.SettingsPlinthleg_BackRight
        SettingsPlinthleg_BackRightHilfe1Const = newLanguage.SettingsPlinthleg_BackRightHilfe1
        SettingsPlinthleg_BackLeftConst = newLanguage.SettingsPlinthleg_BackLeft
        SettingsPlinthleg_BackLeftHilfe1Const = newLanguage.SettingsPlinthleg_BackLeftHilfe1
        SettingsPlinthleg_CenterFromConst = newLanguage.SettingsPlinthleg_CenterFrom
        SettingsPlinthleg_CenterFromHilfe1Const = newLanguage.SettingsPlinthleg_CenterFromHilfe1
        SettingsPlinthleg_CenterFromHilfe2Const = newLanguage.SettingsPlinthleg_CenterFromHilfe2
        SettingsPlinthleg_DistMSConst = newLanguage.SettingsPlinthleg_DistMS
        SettingsPlinthleg_DistMSHilfe1Const = newLanguage.SettingsPlinthleg_DistMSHilfe1
        SettingsPlinthleg_LegUnderVerticalConst = newLanguage.SettingsPlinthleg_UnderVertical
        SettingsPlinthleg_LegUnderVerticalHilfe1Const = newLanguage.SettingsPlinthleg_UnderVerticalHilfe1
        SettingsPlinthleg_LegUnderVerticalHilfe2Const = newLanguage.SettingsPlinthleg_UnderVerticalHilfe2
        SettingsPlinthleg_LegUnderVerticalHilfe3Const = newLanguage.SettingsPlinthleg_UnderVerticalHilfe3
        ' The four back offsets set here are copied into the labelBackDiff globals near the end,
        ' so this block must stay above that copy.
        SettingsAreaText_offsetBackTopConst = newLanguage.SettingsAreaText_offsetBackTop
        SettingsAreaText_offsetBackTopHilfe1Const = newLanguage.SettingsAreaText_offsetBackTopHilfe1
        SettingsAreaText_offsetBackBottomConst = newLanguage.SettingsAreaText_offsetBackBottom
        SettingsAreaText_offsetBackBottomHilfe1Const = newLanguage.SettingsAreaText_offsetBackBottomHilfe1
        SettingsAreaText_offsetBackLeftConst = newLanguage.SettingsAreaText_offsetBackLeft
        SettingsAreaText_offsetBackLeftHilfe1Const = newLanguage.SettingsAreaText_offsetBackLeftHilfe1
        SettingsAreaText_offsetBackRightConst = newLanguage.SettingsAreaText_offsetBackRight
        SettingsAreaText_offsetBackRightHilfe1Const = newLanguage.SettingsAreaText_offsetBackRightHilfe1
        ' Open-area choice with three help lines, hole-row distance, inlay distance, left/right
        ' removal and added back level.
        SettingsAreaText_openAreaConst = newLanguage.SettingsAreaText_openArea
        SettingsAreaText_openAreaHilfe0Const = newLanguage.SettingsAreaText_openAreaHilfe0
        SettingsAreaText_openAreaHilfe2Const = newLanguage.SettingsAreaText_openAreaHilfe2
        SettingsAreaText_openAreaHilfe3Const = newLanguage.SettingsAreaText_openAreaHilfe3
        SettingsCabinetText_RoHDistConst = newLanguage.SettingsCabinetText_RoHDist
        SettingsCabinetText_RoHDistHilfe1Const = newLanguage.SettingsCabinetText_RoHDistHilfe1
        SettingsFrontText_DistInlayFrontConst = newLanguage.SettingsFrontText_DistInlayFront
        SettingsFrontText_DistInlayFrontHilfe1Const = newLanguage.SettingsFrontText_DistInlayFrontHilfe1
        SettingsAreaText_LRwegConst = newLanguage.SettingsAreaText_LRweg
        SettingsAreaText_LRwegHilfe0Const = newLanguage.SettingsAreaText_LRwegHilfe0
        SettingsAreaText_LRwegHilfe2Const = newLanguage.SettingsAreaText_LRwegHilfe2
        SettingsAreaText_LRwegHilfe3Const = newLanguage.SettingsAreaText_LRwegHilfe3
        SettingsAreaText_addBackLevelConst = newLanguage.SettingsAreaText_addBackLevel
        SettingsAreaText_addBackLevelHilfe1Const = newLanguage.SettingsAreaText_addBackLevelHilfe1

        SettingsFrontText_NameHWConst = newLanguage.SettingsFrontText_NameHW
        SettingsFrontText_NameHWHilfe1Const = newLanguage.SettingsFrontText_NameHWHilfe1
        SettingsFrontText_FrameWidthConst = newLanguage.SettingsFrontText_FrameWidth
        SettingsFrontText_FrameWidthHilfe1Const = newLanguage.SettingsFrontText_FrameWidthHilfe1
        SettingsFrontText_FrameFrontConst = newLanguage.SettingsFrontText_FrameFront
        SettingsFrontText_FrameFrontHilfe1Const = newLanguage.SettingsFrontText_FrameFrontHilfe1
        SettingsFrontText_FrameMinSizeConst = newLanguage.SettingsFrontText_FrameMinSize
        SettingsFrontText_FrameMinSizeHilfe1Const = newLanguage.SettingsFrontText_FrameMinSizeHilfe1
        SettingsFrontText_FrameFillingOverlapConst = newLanguage.SettingsFrontText_FrameFillingOverlap
        SettingsFrontText_FrameFillingOverlapHilfe1Const = newLanguage.SettingsFrontText_FrameFillingOverlapHilfe1
        SettingsFrontText_FrameTypeConst = newLanguage.SettingsFrontText_FrameType
        SettingsFrontText_FrameTypeHilfe1Const = newLanguage.SettingsFrontText_FrameTypeHilfe1
        SettingsFrontText_FrameTypeHilfe2Const = newLanguage.SettingsFrontText_FrameTypeHilfe2
        SettingsFrontText_FrameTypeHilfe3Const = newLanguage.SettingsFrontText_FrameTypeHilfe3
        SettingsFrontText_FrameTypeHilfe4Const = newLanguage.SettingsFrontText_FrameTypeHilfe4
        SettingsFrontText_FrameTypeHilfe5Const = newLanguage.SettingsFrontText_FrameTypeHilfe5
        SettingsFrontText_FrameTypeHilfe6Const = newLanguage.SettingsFrontText_FrameTypeHilfe6
        SettingsFrontText_FrameTypeHilfe7Const = newLanguage.SettingsFrontText_FrameTypeHilfe7
        SettingsFrontText_FrameTypeHilfe8Const = newLanguage.SettingsFrontText_FrameTypeHilfe8

        ' Shelf distance, edge automatics, part offset and no-angle-on-verticals.
        SettingsCabinetText_ShelfDistConst = newLanguage.SettingsCabinetText_ShelfDist
        SettingsCabinetText_ShelfDistHilfe1Const = newLanguage.SettingsCabinetText_ShelfDistHilfe1
        SettingsCabinetText_EdgeAutomaticsConst = newLanguage.SettingsCabinetText_EdgeAutomatics
        SettingsCabinetText_EdgeAutomaticsHilfe1Const = newLanguage.SettingsCabinetText_EdgeAutomaticsHilfe1
        SettingsCabinetText_OffsetPartsConst = newLanguage.SettingsCabinetText_OffsetParts
        SettingsCabinetText_OffsetPartsHilfe1Const = newLanguage.SettingsCabinetText_OffsetPartsHilfe1
        SettingsCabinetText_NoAngleOnVerticals = newLanguage.SettingsCabinetText_NoAngleOnVerticals
        SettingsCabinetText_NoAngleOnVerticalsHilfe1Const = newLanguage.SettingsCabinetText_NoAngleOnVerticalsHilfe1

        SettingsCabinetText_NameConst = newLanguage.SettingsCabinetText_Name
        SettingsCabinetText_NameHilfe1Const = newLanguage.SettingsCabinetText_NameHilfe1
        ' Cabinet name, plinth connectors at top, plinth bottom distance and maximum distance.
        SettingsPlinthConnectorsTopConst = newLanguage.SettingsPlinthConnectorsTop
        SettingsPlinthConnectorsTopHilfe1Const = newLanguage.SettingsPlinthConnectorsTopHilfe1
        SettingsPlinthDistBottomConst = newLanguage.SettingsPlinthDistBottom
        SettingsPlinthDistBottomHilfe1Const = newLanguage.SettingsPlinthDistBottomHilfe1
        SettingsPlinthMaxDistConst = newLanguage.SettingsPlinthMaxDist
        SettingsPlinthMaxDistHilfe1Const = newLanguage.SettingsPlinthMaxDistHilfe1


        HelpWebformConst = newLanguage.HelpWebform
        SettingsDrawerDrawerTypeConst = newLanguage.SettingsDrawerDrawerType
        SettingsDrawerDrawerTypeHilfe1Const = newLanguage.SettingsDrawerDrawerTypeHilfe1
        SettingsDrawerDrawerTypeHilfe2Const = newLanguage.SettingsDrawerDrawerTypeHilfe2
        SettingsDrawerDrawerTypeHilfe3Const = newLanguage.SettingsDrawerDrawerTypeHilfe3
        SettingsDrawerDrawerTypeHilfe4Const = newLanguage.SettingsDrawerDrawerTypeHilfe4
        SettingsDrawerDrawerTypeHilfe5Const = newLanguage.SettingsDrawerDrawerTypeHilfe5
        SettingsDrawerDrawerTypeHilfe6Const = newLanguage.SettingsDrawerDrawerTypeHilfe6
        ' Drawer distances and overlaps; front-top has an extra English member stored in its own
        ' global.
        SettingsDrawerDistBottomConst = newLanguage.SettingsDrawerDistBottom
        SettingsDrawerDistBottomHilfe1Const = newLanguage.SettingsDrawerDistBottomHilfe1
        SettingsDrawerOverlapBottomConst = newLanguage.SettingsDrawerOverlapBottom
        SettingsDrawerOverlapBottomHilfe1Const = newLanguage.SettingsDrawerOverlapBottomHilfe1
        SettingsDrawerDistBackTopConst = newLanguage.SettingsDrawerDistBackTop
        SettingsDrawerDistBackTopHilfe1Const = newLanguage.SettingsDrawerDistBackTopHilfe1
        SettingsDrawerDistBackBottomConst = newLanguage.SettingsDrawerDistBackBottom
        SettingsDrawerDistBackBottomHilfe1Const = newLanguage.SettingsDrawerDistBackBottomHilfe1
        SettingsDrawerDistFrontTopConst = newLanguage.SettingsDrawerDistFrontTop
        SettingsDrawerDistFrontEnglishConst = newLanguage.SettingsDrawerDistFrontEnglish
        SettingsDrawerDistFrontTopHilfe1Const = newLanguage.SettingsDrawerDistFrontTopHilfe1
        SettingsDrawerDistFrontBottomConst = newLanguage.SettingsDrawerDistFrontBottom
        SettingsDrawerDistFrontBottomHilfe1Const = newLanguage.SettingsDrawerDistFrontBottomHilfe1
        SettingsDrawerDistFrontLeftConst = newLanguage.SettingsDrawerDistFrontLeft
        SettingsDrawerDistFrontLeftHilfe1Const = newLanguage.SettingsDrawerDistFrontLeftHilfe1
        SettingsDrawerDistFrontRightConst = newLanguage.SettingsDrawerDistFrontRight
        SettingsDrawerDistFrontRightHilfe1Const = newLanguage.SettingsDrawerDistFrontRightHilfe1
        ' Fixed-front count and distance, the latter with two help lines.
        SettingsDrawerAmountFrontFixConst = newLanguage.SettingsDrawerAmountFrontFix
        SettingsDrawerAmountFrontFixHilfe1Const = newLanguage.SettingsDrawerAmountFrontFixHilfe1
        SettingsDrawerDistFrontFixConst = newLanguage.SettingsDrawerDistFrontFix
        SettingsDrawerDistFrontFixHilfe1Const = newLanguage.SettingsDrawerDistFrontFixHilfe1
        SettingsDrawerDistFrontFixHilfe2Const = newLanguage.SettingsDrawerDistFrontFixHilfe2
        ' The radius label is first made upper-case wherever it has a lowercase "r", so "radius"
        ' becomes "Radius", and that word is then swapped for the diameter text inside the radius
        ' help. Replace compares case-sensitively by default, so if the help text does not contain
        ' that exact word it passes through unchanged.
        SettingsDrawerRadiusFrontFixConst = Replace(newLanguage.SettingsDrawerRadiusFrontFixHilfe1, Replace(newLanguage.PartDisplayRadiusLanguage, "r", "R"), newLanguage.detailsDurchmesser)
        SettingsDrawerRadiusFrontFixHilfe1Const = Replace(newLanguage.SettingsDrawerRadiusFrontFixHilfe1, Replace(newLanguage.PartDisplayRadiusLanguage, "r", "R"), newLanguage.detailsDurchmesser)
        ' Appends the drawer-front name in brackets to the text computed two lines up, so with
        ' "Diameter" and "Drawer front" both globals read "Diameter (Drawer front)". It relies on
        ' nameDrawerFront and SettingsDrawerRadiusFrontFixConst both being set earlier in this
        ' call.
        SettingsDrawerRadiusFrontFixFrontConst = SettingsDrawerRadiusFrontFixConst & " (" & nameDrawerFront & ")"
        SettingsDrawerRadiusFrontFixFrontHilfe1Const = SettingsDrawerRadiusFrontFixConst & " (" & nameDrawerFront & ")"


        ' Fixed-front depth and minimum height, then the no-connector and equal-height-front
        ' choices with their help lines.
        SettingsDrawerDepthFrontFixConst = newLanguage.SettingsDrawerDepthFrontFix
        SettingsDrawerMinHeight4FixConst = newLanguage.SettingsDrawerMinHeight4Fix
        SettingsDrawerDepthFrontFixHilfe1Const = newLanguage.SettingsDrawerDepthFrontFixHilfe1
        SettingsAreaText_noConnectorConst = newLanguage.SettingsAreaText_noConnectors
        SettingsAreaText_noConnectorsHilfe1Const = newLanguage.SettingsAreaText_noConnectorHilfe0
        SettingsAreaText_noConnectorsHilfe2Const = newLanguage.SettingsAreaText_noConnectorHilfe2
        SettingsAreaText_noConnectorsHilfe3Const = newLanguage.SettingsAreaText_noConnectorHilfe3
        SettingsAreaText_areaEqualHeightFrontConst = newLanguage.SettingsAreaText_areaEqualHeightFront
        SettingsAreaText_areaEqualHeightFrontHilfe1Const = newLanguage.SettingsAreaText_areaEqualHeightFrontHilfe0
        SettingsAreaText_areaEqualHeightFrontHilfe2Const = newLanguage.SettingsAreaText_areaEqualHeightFrontHilfe2
        SettingsAreaText_areaEqualHeightFrontHilfe3Const = newLanguage.SettingsAreaText_areaEqualHeightFrontHilfe3
        ' Hinge Z-shift label and help, the same member used in the composed ribbon caption above.
        SettingsFrontText_HingeMoveZConst = newLanguage.SettingsFrontText_HingeMoveZ
        SettingsFrontText_HingeMoveZHilfe1Const = newLanguage.SettingsFrontText_HingeMoveZHilfe1
        ' The drawer safety distances reuse the hole-row top and bottom distance texts.
        SettingsDrawerSafetyDistTopConst = newLanguage.SettingsCabinetText_RoHDistTop
        ' The bracket follows without a space, so with "Top distance" and "Drawer box" the help
        ' reads "Top distance(Drawer box)".
        SettingsDrawerSafetyDistTopHilfe1Const = newLanguage.SettingsCabinetText_RoHDistTop & "(" & newLanguage.nameDrawerBoxLanguage & ")"
        SettingsDrawerSafetyDistBottomConst = newLanguage.SettingsCabinetText_RoHDistBottom
        SettingsDrawerSafetyDistBottomHilfe1Const = newLanguage.SettingsCabinetText_RoHDistBottom & "(" & newLanguage.nameDrawerBoxLanguage & ")"
        ' Equal-height-drawer choice and its help lines.
        SettingsAreaText_areaEqualHeightDrawerConst = newLanguage.SettingsAreaText_areaEqualHeightDrawer
        SettingsAreaText_areaEqualHeightDrawerHilfe1Const = newLanguage.SettingsAreaText_areaEqualHeightDrawerHilfe0
        SettingsAreaText_areaEqualHeightDrawerHilfe2Const = newLanguage.SettingsAreaText_areaEqualHeightDrawerHilfe2
        SettingsAreaText_areaEqualHeightDrawerHilfe3Const = newLanguage.SettingsAreaText_areaEqualHeightDrawerHilfe3

        ' Face-frame, frame-divider and shaker-pocket texts.
        SettingsFrontText_FaceFrameConst = newLanguage.SettingsFrontText_FaceFrame
        SettingsFrontText_FaceFrameHilfe1Const = newLanguage.SettingsFrontText_FaceFrameHilfe1
        SettingsFrontText_FaceFrameHilfe2Const = newLanguage.SettingsFrontText_FaceFrameHilfe2
        SettingsFrontText_FaceFrameWidthConst = newLanguage.SettingsFrontText_FaceFrameWidth
        SettingsFrontText_FaceFrameWidthHilfe1Const = newLanguage.SettingsFrontText_FaceFrameWidthHilfe1
        SettingsFrontText_FrameDividerConst = newLanguage.SettingsFrontText_FrameDivider
        SettingsFrontText_FrameDividerHilfe1Const = newLanguage.SettingsFrontText_FrameDividerHilfe1
        SettingsFrontText_FrameDepthShakerPocketConst = newLanguage.SettingsFrontText_FrameDepthShakerPocket
        SettingsFrontText_FrameDepthShakerPocketHilfe1Const = newLanguage.SettingsFrontText_FrameDepthShakerPocketHilfe1

        ' One-front drawer option, taken from the cabinet-settings members.
        SettingsDrawerOneFrontConst = newLanguage.SettingsCabinetText_OneFront
        SettingsDrawerOneFrontHilfe1Const = newLanguage.SettingsCabinetText_OneFrontHilfe1
        SettingsDrawerOneFrontHilfe2Const = newLanguage.SettingsCabinetText_OneFrontHilfe2

        ' Trim connection panel width, connection panel and connection.
        SettingsTrim_ConnectionPanelWidthConst = newLanguage.SettingsTrim_ConnectionPanelWidth
        SettingsTrim_ConnectionPanelWidthHilfe1Const = newLanguage.SettingsTrim_ConnectionPanelWidthHilfe1
        SettingsTrim_ConnectionPanelConst = newLanguage.SettingsTrim_ConnectionPanel
        SettingsTrim_ConnectionPanelHilfe1Const = newLanguage.SettingsTrim_ConnectionPanelHilfe1
        SettingsTrim_ConnectionConst = newLanguage.SettingsTrim_Connection
        SettingsTrim_ConnectionHilfe1Const = newLanguage.SettingsTrim_ConnectionHilfe1

        ' ConnectionDetails is written again a few lines below; LabelX6 ends with the
        ' minimum-height text instead of the from-mm text set here, and the other repeated
        ' controls get the same values twice.
        ConnectionDetails.CheckBoxX2.Text = newLanguage.detailsVerbinder
        ConnectionDetails.CheckBoxX3.Text = newLanguage.detailsKonstruktion
        ConnectionDetails.LabelX6.Text = newLanguage.detailsAbMM
        ConnectionDetails.ButtonX3.Text = newLanguage.detailsNeu
        ConnectionDetails.ButtonX4.Text = newLanguage.detailsLoeschen
        ConnectionDetails.ButtonX2.Text = newLanguage.detailsLoeschen
        ConnectionDetails.LabelX4.Text = newLanguage.detailsTiefe
        ConnectionDetails.LabelX5.Text = newLanguage.detailsDurchmesser
        ConnectionDetails.CheckBoxX1.Text = newLanguage.detailsBohrungSpiegeln
        ConnectionDetails.LabelX7.Text = newLanguage.detailsPreis
        ConnectionDetails.ButtonX5.Text = newLanguage.detailsSichern
        ConnectionDetails.ButtonX1.Text = newLanguage.detailsSchliessen
        ConnectionDetails.ButtonX9.Text = newLanguage.detailsImport

        ' CoverDetails: ButtonX4 and ButtonX2 both show the delete text.
        CoverDetails.ButtonX4.Text = newLanguage.detailsLoeschen
        CoverDetails.ButtonX2.Text = newLanguage.detailsLoeschen
        CoverDetails.LabelX4.Text = newLanguage.detailsTiefe
        CoverDetails.LabelX5.Text = newLanguage.detailsDurchmesser
        CoverDetails.CheckBoxX1.Text = newLanguage.detailsBohrungSpiegeln
        CoverDetails.LabelX7.Text = newLanguage.detailsPreis
        CoverDetails.ButtonX5.Text = newLanguage.detailsSichern
        CoverDetails.ButtonX1.Text = newLanguage.detailsSchliessen
        CoverDetails.ButtonX9.Text = newLanguage.detailsImport

        ' These values replace those set in the ConnectionDetails block just above; only LabelX6
        ' actually changes.
        ConnectionDetails.LabelX6.Text = newLanguage.detailsMinHoehe
        ConnectionDetails.LabelX4.Text = newLanguage.detailsTiefe
        ConnectionDetails.LabelX5.Text = newLanguage.detailsDurchmesser
        ConnectionDetails.CheckBoxX1.Text = newLanguage.detailsBohrungSpiegeln
        ConnectionDetails.LabelX7.Text = newLanguage.detailsPreis
        ConnectionDetails.ButtonX5.Text = newLanguage.detailsSichern
        ConnectionDetails.ButtonX1.Text = newLanguage.detailsSchliessen
        ConnectionDetails.ButtonX9.Text = newLanguage.detailsImport

        ' DrawerDetails labels; LabelX6 gets the minimum-height text twice.
        DrawerDetails.CheckBoxX2.Text = newLanguage.nameInteriorDrawerBoxLanguage
        DrawerDetails.LabelX8.Text = newLanguage.detailsAbstRW
        DrawerDetails.LabelX9.Text = newLanguage.detailsAbstBoden
        DrawerDetails.LabelX6.Text = newLanguage.detailsMinHoehe
        DrawerDetails.LabelX7.Text = newLanguage.detailsMinTiefe
        DrawerDetails.LabelX10.Text = newLanguage.detailsLaenge
        '"Laenge"
        DrawerDetails.LabelX11.Text = newLanguage.detailsHoeheRW
        '"Hoehe RW"
        DrawerDetails.LabelX6.Text = newLanguage.detailsMinHoehe
        DrawerDetails.LabelX4.Text = newLanguage.detailsTiefe
        DrawerDetails.LabelX5.Text = newLanguage.detailsDurchmesser
        DrawerDetails.CheckBoxX1.Text = newLanguage.detailsBohrungSpiegeln
        '"Bohrungen spiegeln"
        DrawerDetails.ButtonX5.Text = newLanguage.detailsSichern
        DrawerDetails.ButtonX1.Text = newLanguage.detailsSchliessen
        DrawerDetails.ButtonX9.Text = newLanguage.detailsImport


        ' FreePattern: LabelX7 reuses the count label of the main window.
        FreePattern.CheckBoxX2.Text = newLanguage.detailsInStueckliste
        '"in Stückliste"
        FreePattern.LabelX6.Text = newLanguage.detailsMinHoehe
        FreePattern.LabelX7.Text = newLanguage.LabelX8_Anzahl
        FreePattern.LabelX4.Text = newLanguage.detailsTiefe
        FreePattern.LabelX5.Text = newLanguage.detailsDurchmesser
        FreePattern.CheckBoxX1.Text = newLanguage.detailsBohrungSpiegeln
        FreePattern.ButtonX5.Text = newLanguage.detailsSichern
        FreePattern.ButtonX1.Text = newLanguage.detailsSchliessen
        FreePattern.ButtonX9.Text = newLanguage.detailsImport


        ' Hinge details, starting with the interior-drawer distance named in the following
        ' comment.
        HingeDetails.LabelX7.Text = newLanguage.detailsAbstInnenschub
        'Abst. Innenschub
        HingeDetails.LabelX4.Text = newLanguage.detailsTiefe
        HingeDetails.LabelX5.Text = newLanguage.detailsDurchmesser
        HingeDetails.CheckBoxX1.Text = newLanguage.detailsBohrungSpiegeln
        HingeDetails.ButtonX5.Text = newLanguage.detailsSichern
        HingeDetails.ButtonX1.Text = newLanguage.detailsSchliessen
        HingeDetails.ButtonX9.Text = newLanguage.detailsImport

        ' Lid details.
        LidDetails.LabelX4.Text = newLanguage.detailsTiefe
        LidDetails.LabelX5.Text = newLanguage.detailsDurchmesser
        LidDetails.CheckBoxX1.Text = newLanguage.detailsBohrungSpiegeln
        LidDetails.LabelX7.Text = newLanguage.detailsPreis
        LidDetails.ButtonX5.Text = newLanguage.detailsSichern
        LidDetails.ButtonX1.Text = newLanguage.detailsSchliessen
        LidDetails.ButtonX9.Text = newLanguage.detailsImport

        ' These replace the PlinthLegDetails texts set earlier, so LabelX7 now shows the diameter
        ' text and ButtonX5 the details save text.
        PlinthLegDetails.LabelX8.Text = newLanguage.detailsHoeheSockelfussLanguage
        PlinthLegDetails.LabelX7.Text = newLanguage.detailsDurchmesser
        PlinthLegDetails.LabelX4.Text = newLanguage.detailsTiefe
        PlinthLegDetails.LabelX5.Text = newLanguage.detailsDurchmesser
        PlinthLegDetails.ButtonX5.Text = newLanguage.detailsSichern
        PlinthLegDetails.ButtonX9.Text = newLanguage.detailsImport


        ' Final SlidingDoorDetails texts, replacing the earlier block: LabelX12 now shows width
        ' and LabelX13 depth, and ButtonX1 becomes close instead of delete.
        SlidingDoorDetails.LabelX6.Text = newLanguage.detailsUeberstandUnten
        SlidingDoorDetails.LabelX7.Text = newLanguage.detailsUeberstandOben
        SlidingDoorDetails.LabelX8.Text = newLanguage.detailsUeberlappungTuer
        SlidingDoorDetails.LabelX9.Text = newLanguage.detailsAbstSpur1
        SlidingDoorDetails.LabelX10.Text = newLanguage.detailsAbstSpur2
        SlidingDoorDetails.LabelX12.Text = newLanguage.TextboxItem1_Breite
        SlidingDoorDetails.LabelX13.Text = newLanguage.detailsTiefe
        SlidingDoorDetails.CheckBoxX2.Text = newLanguage.ButtonItem109_Nut
        SlidingDoorDetails.LabelX4.Text = newLanguage.detailsTiefe
        SlidingDoorDetails.LabelX5.Text = newLanguage.detailsDurchmesser
        SlidingDoorDetails.ButtonX5.Text = newLanguage.detailsSichern
        SlidingDoorDetails.ButtonX1.Text = newLanguage.detailsSchliessen
        SlidingDoorDetails.ButtonX9.Text = newLanguage.detailsImport


        ' Cloth-rail details.
        ClothRailDetails.LabelX8.Text = newLanguage.detailsAbstZuSeite
        ClothRailDetails.LabelX7.Text = newLanguage.detailsAbstFB
        ClothRailDetails.LabelX4.Text = newLanguage.detailsTiefe
        ClothRailDetails.LabelX5.Text = newLanguage.detailsDurchmesser
        ClothRailDetails.ButtonX5.Text = newLanguage.detailsSichern
        ClothRailDetails.ButtonX1.Text = newLanguage.detailsSchliessen

        ' Cost-calculation globals: each cost item has a short label and a longer text, and both
        ' are copied from the matching members.
        calcTeil = newLanguage.calcTeillanguage
        calcTeilText = newLanguage.calcTeilTextlanguage
        calcSetupNut = newLanguage.calcSetupNutlanguage
        calcSetupNutText = newLanguage.calcSetupNutTexlanguaget
        calcWinkelzuschnitt = newLanguage.calcWinkelzuschnittlanguage
        calcWinkelzuschnittText = newLanguage.calcWinkelzuschnittTextlanguage
        calcMittelseite = newLanguage.calcMittelseitelanguage
        calcMittelseiteText = newLanguage.calcMittelseiteTextlanguage
        calcSchraegTeilMKante = newLanguage.calcSchraegTeilMKantelanguage
        calcSchraegTeilMKanteText = newLanguage.calcSchraegTeilMKanteTextlanguage
        calcSchraegTeilOKante = newLanguage.calcSchraegTeilOKantelanguage
        calcSchraegTeilOKanteText = newLanguage.calcSchraegTeilOKanteTextlanguage
        calcSetupKante = newLanguage.calcSetupKantelanguage
        calcSetupKanteText = newLanguage.calcSetupKanteTextlanguage
        calcLochLR = newLanguage.calcLochLRlanguage
        calcLochLRText = newLanguage.calcLochLRTextlanguage
        calcLoch = newLanguage.calcLochlanguage
        calcLochText = newLanguage.calcLochTextlanguage
        calcNutPM = newLanguage.calcNutPMlanguage
        calcNutPMText = newLanguage.calcNutPMTextlanguage
        calcFormatPM = newLanguage.calcFormatPMlanguage
        calcFormatPMText = newLanguage.calcFormatPMTextlanguage
        calcKantePM = newLanguage.calcKantePMlanguage
        calcKantePMText = newLanguage.calcKantePMTextlanguage
        calcZeitProzent = newLanguage.calcZeitProzentlanguage
        calcZeitProzentText = newLanguage.calcZeitProzentTextlanguage
        calcGemeinProzent = newLanguage.calcGemeinProzentlanguage
        calcGemeinProzentPMText = newLanguage.calcGemeinProzentPMTextlanguage
        calcGewinnProzent = newLanguage.calcGewinnProzentlanguage
        calcGewinnProzentText = newLanguage.calcGewinnProzentTextlanguage
        calcClamex = newLanguage.calcClamexlanguage
        calcClamexPMText = newLanguage.calcClamexPMTextlanguage


        ' Radial-menu tooltips start here and run to the combo boxes near the end.
        TelteDex2017.RadialMenuViewWireframe.Tooltip = newLanguage.menuLinien
        TelteDex2017.RadialMenuViewRendered.Tooltip = newLanguage.menuFlaechen
        TelteDex2017.RadialMenuViewFront.Tooltip = newLanguage.menuFrontZeichnen
        TelteDex2017.RadialMenuViewIntelliTouch.Tooltip = newLanguage.menuTouchflaechen

        TelteDex2017.RadialMenuView3D.Tooltip = newLanguage.menuRotGruen
        TelteDex2017.RadialMenuHelpView.Tooltip = newLanguage.menuHilfe

        TelteDex2017.RadialMenuRoom.Tooltip = newLanguage.menuRaumZeichnen
        ' Tooltips for vertical through, horizontal through and mitre.
        TelteDex2017.RadialMenuVertical.Tooltip = newLanguage.messageSeiteDurch
        TelteDex2017.RadialMenuHorizontal.Tooltip = newLanguage.messageBodenDurch
        TelteDex2017.RadialMenuMitre.Tooltip = newLanguage.messageGehrung

        ' Both tooltips here are written again further down, and the later values are the ones
        ' that remain.
        TelteDex2017.RadialMenuRemoveHorizontal.Tooltip = newLanguage.messageBodenWeg
        TelteDex2017.RadialMenuRemoveVertical.Tooltip = newLanguage.messageSeiteWeg
        TelteDex2017.RadialMenuHelpCorner.Tooltip = newLanguage.menuHilfe

        TelteDex2017.RadialMenuOverlapSide.Tooltip = newLanguage.messageUeberstand


        ' Main-window dimension labels use the same cabinet-settings members as the matching
        ' radial-menu tooltips just below, so the two always agree.
        TelteDex2017.LabelX12.Text = newLanguage.SettingsCabinetText_Breite
        TelteDex2017.LabelX13.Text = newLanguage.TextboxItem2_Hoehe
        TelteDex2017.LabelX14.Text = newLanguage.SettingsCabinetText_Tiefe
        TelteDex2017.LabelX15.Text = newLanguage.SettingsCabinetText_AbstLinks
        TelteDex2017.LabelX16.Text = newLanguage.SettingsCabinetText_AbstHinten
        TelteDex2017.LabelX17.Text = newLanguage.SettingsCabinetText_Abstunten
        TelteDex2017.RadialMenuDistBottom.Tooltip = newLanguage.SettingsCabinetText_Abstunten
        TelteDex2017.RadialMenuDistBack.Tooltip = newLanguage.SettingsCabinetText_AbstHinten
        TelteDex2017.RadialMenuDistLeft.Tooltip = newLanguage.SettingsCabinetText_AbstLinks
        TelteDex2017.RadialMenuWall.Tooltip = newLanguage.nameWallLanguage
        ' The angle tooltip reuses the cabinet position-angle label, and help and details reuse
        ' the shared help and settings texts.
        TelteDex2017.RadialMenuAngle.Tooltip = newLanguage.labelCabPosAngleLanguage
        TelteDex2017.RadialMenuHelpCabinet.Tooltip = newLanguage.ButtonItem102_Hilfe
        TelteDex2017.RadialMenuCabDetails.Tooltip = newLanguage.ButtonItem84_Settings
        TelteDex2017.RadialMenuCabMoveXY.Tooltip = newLanguage.menuVerschieben
        ' The delete tooltips for cabinet, area and front reuse the sliding-door delete text.
        TelteDex2017.RadialMenuCabDelete.Tooltip = newLanguage.SlidingDoorLoeschenLanguage
        TelteDex2017.RadialMenuCabReplace.Tooltip = newLanguage.replaceCab
        TelteDex2017.RadialMenuMirrorCab.Tooltip = newLanguage.nameMirrorCabLanguage
        TelteDex2017.RadialMenuHelpArea.Tooltip = newLanguage.ButtonItem102_Hilfe
        TelteDex2017.RadialMenuAreaDetails.Tooltip = newLanguage.ButtonItem84_Settings
        ' The middle-side name plus " +1" or " -1"; with "Middle side" the tooltip reads "Middle
        ' side -1". RadialMenuRemoveVertical is written here a second time, and this value
        ' replaces its earlier tooltip.
        TelteDex2017.RadialMenuAddVertical.Tooltip = newLanguage.nameMittelSeiteLanguage & " +1"
        TelteDex2017.RadialMenuRemoveVertical.Tooltip = newLanguage.nameMittelSeiteLanguage & " -1"
        TelteDex2017.RadialMenuRemoveV.Tooltip = newLanguage.nameMittelSeiteLanguage & " -1"

        ' RadialMenuRemoveHorizontal is written again with the same remove-shelf text as its
        ' earlier tooltip.
        TelteDex2017.RadialMenuRemoveHorizontal.Tooltip = newLanguage.messageBodenWeg

        TelteDex2017.RadialMenuPartsOffset.Tooltip = newLanguage.labelAreaOffsetPartsLanguage
        TelteDex2017.RadialMenuInteriorOffset.Tooltip = newLanguage.labelAreaOffsetInteriorLanguage
        TelteDex2017.RadialMenuAreaClear.Tooltip = newLanguage.SlidingDoorLoeschenLanguage
        TelteDex2017.RadialMenuAreaDepth.Tooltip = newLanguage.TextboxItem20_Tiefe
        TelteDex2017.RadialMenuAreaWidth.Tooltip = newLanguage.TextboxItem1_Breite
        TelteDex2017.RadialMenuAreaHeight.Tooltip = newLanguage.TextboxItem22_Hoehe
        ' Copy, paste and library tooltips.
        TelteDex2017.RadialMenuAreaCopy.Tooltip = newLanguage.msgCopy
        TelteDex2017.RadialMenuAreaPaste.Tooltip = newLanguage.msgPaste
        TelteDex2017.RadialMenuAreaBib.Tooltip = newLanguage.ButtonDatenBibLanguage

        TelteDex2017.RadialMenuCornerDetails1.Tooltip = newLanguage.ButtonItem84_Settings
        TelteDex2017.RadialMenuHelpCornerconstruction.Tooltip = newLanguage.ButtonItem102_Hilfe
        TelteDex2017.RadialMenuAddCab.Tooltip = newLanguage.addCabinet
        ' Cabinet name, " : " and a second text; with "Cabinet" and "Copy" the tooltip reads
        ' "Cabinet : Copy". The back variants use the same composition.
        TelteDex2017.RadialMenuAddCopyCab.Tooltip = newLanguage.ButtonItem65_Schrank & " : " & newLanguage.msgCopy
        TelteDex2017.RadialMenuAddBibCab.Tooltip = newLanguage.ButtonItem65_Schrank & " : " & newLanguage.ButtonDatenBibLanguage
        TelteDex2017.RadialMenuAddCabBack.Tooltip = newLanguage.addCabinet
        TelteDex2017.RadialMenuAddCabCopyBack.Tooltip = newLanguage.ButtonItem65_Schrank & " : " & newLanguage.msgCopy
        TelteDex2017.RadialMenuAddCabBibBack.Tooltip = newLanguage.ButtonItem65_Schrank & " : " & newLanguage.ButtonDatenBibLanguage

        TelteDex2017.RadialMenuEndDetails.Tooltip = newLanguage.ButtonItem84_Settings
        ' Corner-shape tooltips: diagonal, L, open and closed arc, open and closed angle,
        ' straight.
        TelteDex2017.RadialMenuCornerDiagonal.Tooltip = newLanguage.CornerCabinetDiagonal
        TelteDex2017.RadialMenuLShape.Tooltip = newLanguage.CornerCabinetL
        TelteDex2017.RadialMenuRoundOpen.Tooltip = newLanguage.CornerCabinetArcOpen
        TelteDex2017.RadialMenuRound.Tooltip = newLanguage.CornerCabinetArc
        TelteDex2017.RadialMenuDiagonalOpen.Tooltip = newLanguage.CornerCabinetAngleOpen
        TelteDex2017.RadialMenuDiagonal.Tooltip = newLanguage.CornerCabinetAngle
        TelteDex2017.RadialMenuStraight.Tooltip = newLanguage.CornerCabinetStraight
        TelteDex2017.RadialMenuBackDetails.Tooltip = newLanguage.ButtonItem84_Settings
        ' Back-panel tooltips for groove on middle side, connector, flat, rebate, groove and no
        ' back.
        TelteDex2017.RadialMenuGrooveMSFlat.Tooltip = newLanguage.GrooveFlatOnMiddleside
        TelteDex2017.RadialMenuConnector.Tooltip = newLanguage.detailsVerbinder
        TelteDex2017.RadialMenuFlat.Tooltip = newLanguage.ButtonItem104_Stumpf
        TelteDex2017.RadialMenuRebate.Tooltip = newLanguage.ButtonItem110_Falz
        TelteDex2017.RadialMenuGroove.Tooltip = newLanguage.ButtonItem109_Nut
        TelteDex2017.RadialMenuNoBack.Tooltip = newLanguage.ButtonItem108_keineRW
        TelteDex2017.RadialMenuOverlapTopBack.Tooltip = newLanguage.SettingsCabinetText_UeberstandHinten
        TelteDex2017.RadialMenuHelpDividers.Tooltip = newLanguage.ButtonItem102_Hilfe
        TelteDex2017.RadialMenuVerticalDetails.Tooltip = newLanguage.ButtonItem84_Settings
        ' Middle-side construction tooltips reuse the ribbon button texts; both below-variants
        ' show the horizontal-through message.
        TelteDex2017.RadialMenuBottomThroughPlinth.Tooltip = newLanguage.ButtonItem92_DurchBodenSockel
        TelteDex2017.RadialMenuBottomMSPassing.Tooltip = newLanguage.ButtonItem85_DurchUnten
        TelteDex2017.RadialMenuBottomMSOntop.Tooltip = newLanguage.messageBodenDurch
        TelteDex2017.RadialMenuDoubleMS.Tooltip = newLanguage.ButtonItem74_Doppelt
        TelteDex2017.RadialMenuSingleMS.Tooltip = newLanguage.ButtonItem95_Einfach
        TelteDex2017.RadialMenuRailTop.Tooltip = newLanguage.nameRailLanguage
        TelteDex2017.RadialMenuSingleMSPassing.Tooltip = newLanguage.ButtonItem66_DurchOben
        TelteDex2017.RadialMenuSingleMSBelow.Tooltip = newLanguage.messageBodenDurch
        TelteDex2017.RadialMenuFrontDetails.Tooltip = newLanguage.ButtonItem84_Settings
        ' Front overlap tooltips reuse the front settings texts, and the handle tooltip uses the
        ' untrimmed handle member.
        TelteDex2017.RadialMenuFrontOverlapTop.Tooltip = newLanguage.SettingsFrontText_UeberstandOben
        TelteDex2017.RadialMenuFrontOverlapBottom.Tooltip = newLanguage.SettingsFrontText_UeberstandUnten
        TelteDex2017.RadialMenuFrontOverlapLeft.Tooltip = newLanguage.SettingsFrontText_UeberstandLinks
        TelteDex2017.RadialMenuFrontOverlapRight.Tooltip = newLanguage.SettingsFrontText_UeberstandRechts
        TelteDex2017.RadialMenuFrontHandle.Tooltip = newLanguage.nameHandleLanguage

        TelteDex2017.RadialMenuHelpFront.Tooltip = newLanguage.ButtonItem102_Hilfe
        TelteDex2017.RadialMenuFrontDelete.Tooltip = newLanguage.SlidingDoorLoeschenLanguage
        TelteDex2017.RadialMenuFrontHeight.Tooltip = newLanguage.TextboxItem21_Hoehe
        TelteDex2017.RadialMenuOverlapTopLeftRight.Tooltip = newLanguage.messageUeberstand
        TelteDex2017.RadialMenuOverlapTop.Tooltip = newLanguage.messageUeberstand
        TelteDex2017.RadialMenuHelpBack.Tooltip = newLanguage.ButtonItem102_Hilfe

        ' HelpDividers gets the same member again; HelpCorner, first given menuHilfe, ends with
        ' the shared help text.
        TelteDex2017.RadialMenuHelpDividers.Tooltip = newLanguage.ButtonItem102_Hilfe

        TelteDex2017.RadialMenuHelpCorner.Tooltip = newLanguage.ButtonItem102_Hilfe

        ' Built from partListHeader after it was refilled, so these items carry the new language.
        ' Index 0 is a blank entry, and indexes 1 to 5 show "n - " plus the headers of slots 2, 3,
        ' 4, 5 and 36.
        TelteDex2017.ComboBoxEx4.Items.Clear()
        TelteDex2017.ComboBoxEx4.Items.Add("")
        TelteDex2017.ComboBoxEx4.Items.Add("1 - " & partListHeader(2))
        TelteDex2017.ComboBoxEx4.Items.Add("2 - " & partListHeader(3))
        TelteDex2017.ComboBoxEx4.Items.Add("3 - " & partListHeader(4))
        TelteDex2017.ComboBoxEx4.Items.Add("4 - " & partListHeader(5))
        TelteDex2017.ComboBoxEx4.Items.Add("5 - " & partListHeader(36))

        ' Hide-dimensions option, webinar button and the drawer-collision label.
        TelteDex2017.CheckBoxItem60.Text = newLanguage.MasseAusblenden
        TelteDex2017.ButtonItem250.Text = newLanguage.kostenlosesWebinar
        ' After refilling, index 0 is always the wooden drawer and index 1 the system drawer;
        ' clearing resets the selection to -1.
        DrawerDetails.ComboBoxEx4.Items.Clear()
        DrawerDetails.ComboBoxEx4.Items.Add(newLanguage.Holzschubkasten)
        DrawerDetails.ComboBoxEx4.Items.Add(newLanguage.Zargensystem)
        DrawerDetails.LabelX12.Text = newLanguage.FormDrawerKollision
        TelteDex2017.CheckBoxX10.Text = newLanguage.menuVerschieben
        ' These read through globalVars.useLanguage, which is the new language only because of the
        ' assignment at the top.
        TelteDex2017.CheckBoxX4.Text = globalVars.useLanguage.PartDisplayPartlistLanguage
        TelteDex2017.ComboBoxItem8.Tooltip = globalVars.useLanguage.LabelItem8_Verbinder
        TelteDex2017.ComboBoxItem24.Tooltip = globalVars.useLanguage.LabelItem8_Verbinder
        TelteDex2017.ComboBoxItem25.Tooltip = globalVars.useLanguage.LabelItem8_Verbinder
        TelteDex2017.LabelX18.Text = globalVars.useLanguage.partListHeaderProjectCommissionLanguage
        TelteDex2017.LabelX19.Text = globalVars.useLanguage.partListHeaderProjectOrderLanguage
        SettingsExportPartList.CheckBoxX5.Text = globalVars.useLanguage.Header

        ' Copies the back-offset texts set earlier in this call; moving these four lines above
        ' that block would leave them with the previous language.
        labelBackDiffTopTop = SettingsAreaText_offsetBackTopConst
        labelBackDiffTopBottom = SettingsAreaText_offsetBackBottomConst
        labelBackDiffTopLeft = SettingsAreaText_offsetBackLeftConst
        labelBackDiffTopRight = SettingsAreaText_offsetBackRightConst

        ' Rückwand wird als RW angesprochen
        If INI.Lesen("Sprache", "RueckwandIsRW", iniTelteDex) = "1" Then
            SettingsAreaText_AbstandRWConst = Replace(SettingsAreaText_AbstandRWConst, "Rückwand", "RW")
            SettingsAreaText_RWwegConst = Replace(SettingsAreaText_RWwegConst, "Rückwand", "RW")
        End If

        ' nameLang is read from the INI file's Language section, not taken from newLanguage, so it
        ' holds whatever file name the INI stores at this moment.
        nameLang = INI.Lesen("Language", "Filename", iniTelteDex)

    End Sub


End Class
