''' <summary>
''' Shows a help window that guides the user through setting up a company, its staff, its structure
''' and its hazard assessments, one step at a time as the caller chooses. Each step pairs a German
''' title with a fixed RTF text. SchrittAnzeigen writes both into lblSchrittNr and RTFSchritt, and
''' for steps 5 to 7 it picks one of two texts by Globales.WizardmitMuster. Each time the window
''' becomes visible it moves near the top right of the main window's screen, sets its Owner to
''' RealOwner or Hauptfenster, and calls Hauptfenster.WizardMenuAnzeigen(False); hiding it calls
''' WizardMenuAnzeigen(True). A user close only hides the window, BtnOK saves the checkbox before
''' hiding, and dragging PnlRahmen with the left button moves the window.
''' </summary>
Public Class WizardForm
    Inherits BasisForm
    ''' <summary>
    ''' Owner passed to the second constructor. It is not applied when the form is created but each
    ''' time the form becomes visible. While it stays Nothing, Wizard_VisibleChanged uses
    ''' Hauptfenster as the owner instead.
    ''' </summary>
    Dim RealOwner As Form = Nothing
    Dim AktuellerSchritt As Integer = 1

    ''' <summary>
    ''' The designer constructor leaves RealOwner as Nothing, so every time this instance is shown
    ''' its Owner falls back to Hauptfenster.
    ''' </summary>
    Public Sub New()
        ' Dieser Aufruf ist für den Designer erforderlich.
        InitializeComponent()

        ' Fügen Sie Initialisierungen nach dem InitializeComponent()-Aufruf hinzu.
    End Sub

    ''' <summary>
    ''' Stores the given form as RealOwner only after InitializeComponent has built the controls.
    ''' Owner itself is assigned later in Wizard_VisibleChanged, so the window is attached to this
    ''' form on every show, not just once. Passing Nothing behaves like the parameterless
    ''' constructor.
    ''' </summary>
    Public Sub New(owner As Form)

        ' Dieser Aufruf ist für den Designer erforderlich.
        InitializeComponent()

        ' Fügen Sie Initialisierungen nach dem InitializeComponent()-Aufruf hinzu.
        RealOwner = owner
    End Sub

    ''' <summary>
    ''' Title for step 1. Each title is plain text that SchrittAnzeigen appends after "Schritt n: "
    ''' in lblSchrittNr. Each body constant is a complete RTF document that it assigns to
    ''' RTFSchritt.RichText.
    ''' </summary>
    Private Const RtfSchritt1Titel As String = "Unternehmen anlegen"
    ''' <summary>
    ''' The RTF pieces are joined with vbCrLf. Line breaks in RTF source are ignored, so paragraphs
    ''' come only from \par. The header declares code page 1252, which is why non-ASCII letters in
    ''' these texts are written as \'hh escapes. The color table holds one color, which \cf1 selects
    ''' for the bracketed button name and \cf0 turns off again. Doubled quotes in the VB literal
    ''' give one quote in the RTF, so [""Neues Unternehmen""] is shown as ["Neues Unternehmen"].
    ''' </summary>
    Private Const RtfSchritt1 As String = "{\rtf1\ansi\ansicpg1252\deff0\nouicompat\deflang1031{\fonttbl{\f0\fnil\fcharset0 Arial;}{\f1\fnil\fcharset0 Microsoft Sans Serif;}}" & vbCrLf &
                                          "{\colortbl ;\red0\green73\blue148;}" & vbCrLf &
                                          "{\*\generator Riched20 10.0.17763}\viewkind4\uc1 " & vbCrLf &
                                          "\pard\sa200\sl276\slmult1\fs20 Legen Sie ein Unternehmen an. \par" & vbCrLf &
                                          "Klicken Sie hierzu auf \cf1 [""Neues Unternehmen""]\cf0 .\f1\fs17\par" & vbCrLf &
                                          "}"
    ''' <summary>
    ''' Title for step 2. It is shown the same way whether or not a sample company is in use.
    ''' </summary>
    Private Const RtfSchritt2Titel As String = "Unternehmensdaten eingeben"
    ''' <summary>
    ''' This font table has three entries. \f1 has no charset and is used only for the closing quote
    ''' (\ldblquote) after the italic view name, and \f2 is switched on just before the last \par.
    ''' The \lang control is changed at the start of the body and set back before the end. The lone
    ''' vbCrLf between paragraphs adds nothing visible, because RTF ignores it.
    ''' </summary>
    Private Const RtfSchritt2 As String = "{\rtf1\ansi\ansicpg1252\deff0\nouicompat\deflang1031{\fonttbl{\f0\fnil\fcharset0 Arial;}{\f1\fnil Arial;}{\f2\fnil\fcharset0 Microsoft Sans Serif;}}" & vbCrLf &
                                          "{\colortbl ;\red0\green73\blue148;}" & vbCrLf &
                                          "{\*\generator Riched20 10.0.17763}\viewkind4\uc1 " & vbCrLf &
                                          "\pard\sa200\sl276\slmult1\fs20\lang7 Geben Sie mindestens den Unternehmensnamen an. \par" & vbCrLf &
                                          "Tragen Sie diesen in die erste Zeile unter ""Unternehmen"" ein.\par" & vbCrLf &
                                          "Weitere Angaben k\'f6nnen sp\'e4ter erg\'e4nzt werden.\par" & vbCrLf &
                                          vbCrLf &
                                          "\pard Klicken Sie auf \cf1 [""Speichern""] \cf0 und wechseln Sie dann in die Ansicht \i\'84Personal\f1\ldblquote\i0 .\f2\fs17\lang1031\par" & vbCrLf &
                                          "}"

    ''' <summary>
    ''' Title for step 3.
    ''' </summary>
    Private Const RtfSchritt3Titel As String = "Personal eingeben"
    ''' <summary>
    ''' The body has the same layout as step 2: \pard starts a new paragraph format for the last
    ''' paragraph, the view name is italic (\i ... \i0) between quote characters, and \cf1 again
    ''' marks the button name in the color-table color.
    ''' </summary>
    Private Const RtfSchritt3 As String = "{\rtf1\ansi\ansicpg1252\deff0\nouicompat\deflang1031{\fonttbl{\f0\fnil\fcharset0 Arial;}{\f1\fnil Arial;}{\f2\fnil\fcharset0 Microsoft Sans Serif;}}" & vbCrLf &
                                          "{\colortbl ;\red0\green73\blue148;}" & vbCrLf &
                                          "{\*\generator Riched20 10.0.17763}\viewkind4\uc1 " & vbCrLf &
                                          "\pard\sa200\sl276\slmult1\fs20 Tragen Sie von einer Person mindestens Namen, Anrede und Funktion ein.\par" & vbCrLf &
                                          "Die Bedeutung der einzelnen Funktionen sind unter der Tabelle erl\'e4utert.\par" & vbCrLf &
                                          "Weitere Personen k\'f6nnen jederzeit erg\'e4nzt werden.\par" & vbCrLf &
                                          "Haben Sie alle Personen eingetragen, speichern Sie diese \'fcber die Schaltfl\'e4che \cf1 [""Speichern""]\cf0 .\par" & vbCrLf &
                                          vbCrLf &
                                          "\pard Wechseln Sie im Hauptmen\'fc zur Ansicht \i\'84Beurteilungen\f1\ldblquote\i0\f0 .\f2\fs17\par" & vbCrLf &
                                          "}"

    ''' <summary>
    ''' Title for step 4. Steps 1 to 4 and step 8 have a single text, and SchrittAnzeigen does not
    ''' check Globales.WizardmitMuster for them.
    ''' </summary>
    Private Const RtfSchritt4Titel As String = "Auswahl: Branche und Musterunternehmen"
    ''' <summary>
    ''' This is the only body that starts with a bold (\b ... \b0) warning paragraph. \fs20 sets 10
    ''' pt text, because \fs counts half-points. The closing \fs17 before the last \par gives 8.5 pt
    ''' for that final paragraph mark.
    ''' </summary>
    Private Const RtfSchritt4 As String = "{\rtf1\ansi\ansicpg1252\deff0\nouicompat\deflang1031{\fonttbl{\f0\fnil\fcharset0 Arial;}{\f1\fnil\fcharset0 Microsoft Sans Serif;}}" & vbCrLf &
                                          "{\colortbl ;\red0\green73\blue148;}" & vbCrLf &
                                          "{\*\generator Riched20 10.0.17763}\viewkind4\uc1 " & vbCrLf &
                                          "\pard\sa200\sl276\slmult1\b\fs20 Achtung: \b0 Einstellungen, die Sie nun vornehmen, sind f\'fcr die weiteren Vorgaben zur Gef\'e4hrdungsbeurteilung bindend und k\'f6nnen nicht mehr ge\'e4ndert werden.\par" & vbCrLf &
                                          "Treffen Sie als erstes die Auswahl zur Branche. Sollte keine Branche zu Ihrem Unternehmen passen, w\'e4hlen Sie ""Sonstige Branchen"".\par" & vbCrLf &
                                          "F\'fcr einige Branchen gibt es Musterunternehmen. Ist das der Fall, erscheint eine weitere Auswahlbox aus der Sie ein Musterunternehmen ausw\'e4hlen k\'f6nnen. \par" & vbCrLf &
                                          "In der linken Spalte sehen Sie die ausgew\'e4hlte Unternehmensstruktur.\par" & vbCrLf &
                                          vbCrLf &
                                          "\pard Haben Sie ein f\'fcr Sie passendes Unternehmen ausgew\'e4hlt, best\'e4tigen Sie Ihre Auswahl \'fcber die Schaltfl\'e4che \cf1 [""Weiter""]\cf0 .\f1\fs17\par" & vbCrLf &
                                          "}"

    ''' <summary>
    ''' One title is shared by both variants of step 5. Only the RTF body depends on
    ''' Globales.WizardmitMuster.
    ''' </summary>
    Private Const RtfSchritt5Titel As String = "Unternehmensstruktur erstellen und Gefährdungsbeurteilungen bearbeiten"
    ''' <summary>
    ''' Step 5 body used when Globales.WizardmitMuster is False. Unlike most bodies it has no
    ''' \colortbl group and uses no \cf control. Adding a colored button name here therefore also
    ''' needs a color table in the header, or \cf1 will have no entry to refer to.
    ''' </summary>
    Private Const RtfSchritt5ohneMuster As String = "{\rtf1\ansi\ansicpg1252\deff0\nouicompat\deflang1031{\fonttbl{\f0\fnil\fcharset0 Arial;}{\f1\fnil\fcharset0 Microsoft Sans Serif;}}" & vbCrLf &
                                          "{\*\generator Riched20 10.0.17763}\viewkind4\uc1 " & vbCrLf &
                                          "\pard\sa200\sl276\slmult1\fs20\lang7 In der linken Spalte steht nur der Name Ihres Unternehmens. W\'e4hlen Sie diesen durch Mausklick an.  \par" & vbCrLf &
                                          "Im Men\'fc \i ""Organisationsstruktur""\i0  oder durch Klick auf die rechte Maustaste k\'f6nnen Sie eine Organisationseinheit (OE) anlegen. Geben Sie den Namen der neuen OE ein und best\'e4tigen Sie. Die neue OE wird immer eine Ebene unterhalb der ausgew\'e4hlten OE erstellt. Sie k\'f6nnen eine erstellte OE per drag&drop verschieben (alternativ auch \'fcber die Befehle \i ausschneiden\i0  und \i einf\'fcgen\i0 ).\par" & vbCrLf &
                                          "Sie k\'f6nnen so beliebig OE einf\'fcgen und Ihr Unternehmen abbilden. Die Strukturtiefe ist auf 5 Ebenen begrenzt.\par" & vbCrLf &
                                          "M\'f6chten Sie einer OE eine Gef\'e4hrdungsbeurteilung zuordnen, markieren Sie die gew\'fcnschte OE und w\'e4hlen Sie im Men\'fc \i ""Beurteilungen"" > ""Neu anlegen""\i0 . Sobald Sie eine OE markieren, erscheint eine Liste der zugeordneten Gef\'e4hrdungsbeurteilungen im mittleren Bildschirmbereich. Der obersten OE - dem Unternehmen - sind bereits Basisgef\'e4hrdungsbeurteilungen zugeordnet, die Sie nur noch an die Begebenheiten in Ihrem Unternehmen anpassen m\'fcssen.\par" & vbCrLf &
                                          vbCrLf &
                                          "\pard Sie \'f6ffnen eine Gef\'e4hrdungsbeurteilung mit einem Doppelklick oder \'fcber den Men\'fceintrag \i ""Beurteilung > \'d6ffnen""\i0 .\f1\fs17\lang1031\par" & vbCrLf &
                                          "}"

    ''' <summary>
    ''' Step 5 body used when Globales.WizardmitMuster is True. It also has no color table. Apart
    ''' from its first paragraph it carries the same instructions as RtfSchritt5ohneMuster, split
    ''' into one more paragraph. Wording changes to the shared instructions usually have to be made
    ''' in both constants.
    ''' </summary>
    Private Const RtfSchritt5mitMuster As String = "{\rtf1\ansi\ansicpg1252\deff0\nouicompat\deflang1031{\fonttbl{\f0\fnil\fcharset0 Arial;}{\f1\fnil\fcharset0 Microsoft Sans Serif;}}" & vbCrLf &
                                          "{\*\generator Riched20 10.0.17763}\viewkind4\uc1 " & vbCrLf &
                                          "\pard\sa200\sl276\slmult1\fs20\lang7 In der linken Spalte steht der Name Ihres Unternehmens mit dem Strukturbaum des Musterunternehmens. Passen Sie den Strukturbaum des Musterunternehmens an die Begebenheiten Ihres Unternehmens an.\par" & vbCrLf &
                                          "Im Men\'fc \i ""Organisationsstruktur""\i0  oder durch Klick auf die rechte Maustaste k\'f6nnen Sie eine Organisationseinheit (OE) anlegen. Geben Sie den Namen der neuen OE ein und best\'e4tigen Sie. Die neue OE wird immer eine Ebene unterhalb der ausgew\'e4hlten OE erstellt. Sie k\'f6nnen eine erstellte OE per drag&drop verschieben (alternativ auch \'fcber die Befehle ""\i ausschneiden""\i0  und ""\i einf\'fcgen""\i0 ).\par" & vbCrLf &
                                          "Sie k\'f6nnen so beliebig OE einf\'fcgen und Ihr Unternehmen abbilden. Die Strukturtiefe ist auf 5 Ebenen begrenzt.\par" & vbCrLf &
                                          "M\'f6chten Sie einer OE eine Gef\'e4hrdungsbeurteilung zuordnen, markieren Sie die gew\'fcnschte OE und w\'e4hlen Sie im Men\'fc \i ""Beurteilungen"" > ""Neu anlegen""\i0 .\par" & vbCrLf &
                                          "Sobald Sie eine OE markieren, erscheint eine Liste der zugeordneten Gef\'e4hrdungsbeurteilungen im mittleren Bildschirmbereich. Der obersten OE - dem Unternehmen selber - sind bereits Basisgef\'e4hrdungsbeurteilungen zugeordnet, die Sie nur noch an die Begebenheiten in Ihrem Unternehmen anpassen m\'fcssen.\par" & vbCrLf &
                                          vbCrLf &
                                          "\pard Sie \'f6ffnen eine Gef\'e4hrdungsbeurteilung mit einem Doppelklick oder \'fcber den Men\'fceintrag \i ""Beurteilung > \'d6ffnen""\i0 .\f1\fs17\lang1031\par" & vbCrLf &
                                          "}"

    ''' <summary>
    ''' Title for step 6, shared by both variants.
    ''' </summary>
    Private Const RtfSchritt6Titel As String = "Deckblatt ausfüllen"
    ''' <summary>
    ''' Step 6 body for Globales.WizardmitMuster = False. \cf1 marks the [""+""] button, which the
    ''' reader sees as ["+"].
    ''' </summary>
    Private Const RtfSchritt6ohneMuster As String = "{\rtf1\ansi\ansicpg1252\deff0\nouicompat\deflang1031{\fonttbl{\f0\fnil\fcharset0 Arial;}{\f1\fnil\fcharset0 Microsoft Sans Serif;}}" & vbCrLf &
                                          "{\colortbl ;\red0\green73\blue148;}" & vbCrLf &
                                          "{\*\generator Riched20 10.0.17763}\viewkind4\uc1 " & vbCrLf &
                                          "\pard\sa200\sl276\slmult1\fs20\lang7 Bevor sich die Gef\'e4hrdungsbeurteilung das erste Mal \'f6ffnet, m\'fcssen Sie das Deckblatt ausf\'fcllen. Die Angaben sind Bestandteil jeder Gef\'e4hrdungsbeurteilung.\par" & vbCrLf &
                                          "Es muss mindesten im Feld ""erstellt durch"" eine Angabe gemacht werden. W\'e4hlen Sie aus der Liste der zuvor angelegten Personen die gew\'fcnschte Person aus. Sollte die Person fehlen, k\'f6nnen Sie diese durch die Schaltfl\'e4che \cf1 [""+""]\cf0  neu eintragen.\par" & vbCrLf &
                                          vbCrLf &
                                          "\pard Erst nachdem Sie diese Angabe gemacht haben, wird der Men\'fcpunkt \i ""Inhalt""\i0  aktiv und Sie gelangen \'fcber diese Schaltfl\'e4che zur Gef\'e4hrdungsbeurteilung.\f1\fs17\lang1031\par" & vbCrLf &
                                          "}"

    ''' <summary>
    ''' Step 6 body for Globales.WizardmitMuster = True. Its text is character-for-character the
    ''' same as RtfSchritt6ohneMuster, so either branch of case 6 shows identical content until one
    ''' of the two constants is edited.
    ''' </summary>
    Private Const RtfSchritt6mitMuster As String = "{\rtf1\ansi\ansicpg1252\deff0\nouicompat\deflang1031{\fonttbl{\f0\fnil\fcharset0 Arial;}{\f1\fnil\fcharset0 Microsoft Sans Serif;}}" & vbCrLf &
                                          "{\colortbl ;\red0\green73\blue148;}" & vbCrLf &
                                          "{\*\generator Riched20 10.0.17763}\viewkind4\uc1 " & vbCrLf &
                                          "\pard\sa200\sl276\slmult1\fs20\lang7 Bevor sich die Gef\'e4hrdungsbeurteilung das erste Mal \'f6ffnet, m\'fcssen Sie das Deckblatt ausf\'fcllen. Die Angaben sind Bestandteil jeder Gef\'e4hrdungsbeurteilung.\par" & vbCrLf &
                                          "Es muss mindesten im Feld ""erstellt durch"" eine Angabe gemacht werden. W\'e4hlen Sie aus der Liste der zuvor angelegten Personen die gew\'fcnschte Person aus. Sollte die Person fehlen, k\'f6nnen Sie diese durch die Schaltfl\'e4che \cf1 [""+""]\cf0  neu eintragen.\par" & vbCrLf &
                                          vbCrLf &
                                          "\pard Erst nachdem Sie diese Angabe gemacht haben, wird der Men\'fcpunkt \i ""Inhalt""\i0  aktiv und Sie gelangen \'fcber diese Schaltfl\'e4che zur Gef\'e4hrdungsbeurteilung.\f1\fs17\lang1031\par" & vbCrLf &
                                          "}"

    ''' <summary>
    ''' Title for step 7, shared by both variants. Step 7's text ends by saying the wizard ends
    ''' here.
    ''' </summary>
    Private Const RtfSchritt7Titel As String = "Gefährdungen und Maßnahmen eingeben"
    ''' <summary>
    ''' Step 7 body for Globales.WizardmitMuster = False. The font table uses \fswiss\fprq2 entries,
    ''' and \f0 is set explicitly. In the button label, \fs16 A\fs20 A draws an 8 pt A followed by a
    ''' 10 pt A. Inside the sentence, a {\pict ... \wmetafile8 ...} group embeds a small picture as
    ''' hex data. The group closes with "}" and the text continues with "  aus.". The hex digits
    ''' must stay an unbroken hex run: the vbCrLf between hex lines is ignored by the RTF reader,
    ''' but any other character inserted there would corrupt the picture.
    ''' </summary>
    Private Const RtfSchritt7ohneMuster As String = "{\rtf1\ansi\ansicpg1252\deff0\nouicompat\deflang1031{\fonttbl{\f0\fswiss\fprq2\fcharset0 Arial;}{\f1\fswiss\fprq2 Arial;}" &
                                         "{\f2\fnil\fcharset0 Microsoft Sans Serif;}}" & vbCrLf &
                                         "{\colortbl ;\red0\green73\blue148;}" & vbCrLf &
                                         "{\*\generator Riched20 10.0.17763}\viewkind4\uc1 " & vbCrLf &
                                         "\pard\sa200\sl276\slmult1\b\f0\fs20 Hinweis: \b0 Die Anzeige der Gef\'e4hrdungsbeurteilungen ist an die Bildschirmgr\'f6\'dfe angepasst. " &
                                         "Sollten Sie einen kleinen Monitor haben, sind die einzelnen Gef\'e4hrdungen ggf. nicht lesbar. " &
                                         "Skalieren Sie daher \'fcber die Schaltfl\'e4che  \cf1 [""\fs16 A\fs20 A""]\cf0  den Text auf eine lesbare Gr\'f6\'dfe.\par" & vbCrLf &
                                         "Basisgef\'e4hrdungsbeurteilungen enthalten bereits typische Gef\'e4hrdungen und Ma\'dfnahmen. \par" & vbCrLf &
                                         "Blenden Sie in den Basisgef\'e4hrdungsbeurteilungen alle Zeilen, " &
                                         "die nicht auf Ihr Unternehmen zutreffen, durch Klick auf die Schaltfl\'e4che {\pict{\*\picprop}\wmetafile8\picw529\pich529\picwgoal300\pichgoal300 " & vbCrLf &
                                         "010009000003980300000000820300000000050000000b0200000000050000000c021102110282" & vbCrLf &
                                         "030000430f2000cc00000018001800000000001102110200000000280000001800000018000000" & vbCrLf &
                                         "0100180000000000c0060000c40e0000c40e00000000000000000000f0f0f0f0f0f0f0f0f0f0f0" & vbCrLf &
                                         "f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0" & vbCrLf &
                                         "f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0" & vbCrLf &
                                         "f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0" & vbCrLf &
                                         "f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0" & vbCrLf &
                                         "f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0" & vbCrLf &
                                         "f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0" & vbCrLf &
                                         "f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0" & vbCrLf &
                                         "f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0" & vbCrLf &
                                         "f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f08f9090a3a4a4f0f0f0f0f0f0f0f0f0f0f0f0f0f0" & vbCrLf &
                                         "f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0" & vbCrLf &
                                         "f0f0f0f0f0f0f0f0f0f08f9090727373e6e6e6f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0" & vbCrLf &
                                         "f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0" & vbCrLf &
                                         "f08f9090727373e6e6e6f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0" & vbCrLf &
                                         "f0f0f0f0f0f0f0e6e6e6adadad7273735657575657575657575657578586867a7b7b727373e6e6" & vbCrLf &
                                         "e6f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0c0c0" & vbCrLf &
                                         "c05f60607c7d7dc0c0c0e7c887e0ab3be1b14ae2cc9e7a7b7b5a5b5b707171d3d3d3f0f0f0f0f0" & vbCrLf &
                                         "f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0b6b7b75f6060cacacaf0f0" & vbCrLf &
                                         "f0e2b659db9500db9500db9500886e37716e65e6e6e6adadad5f6060d3d3d3f0f0f0f0f0f0f0f0" & vbCrLf &
                                         "f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0c0c0c05f6060d3d3d3f0f0f0ede5d2db9500db95" & vbCrLf &
                                         "00db9500886e376f6247d59c20f0f0f0f0f0f0b6b7b75f6060ddddddf0f0f0f0f0f0f0f0f0f0f0" & vbCrLf &
                                         "f0f0f0f0f0f0f0f0f0f0f0f0f08586868f9090f0f0f0f0f0f0ebd9b4db9500db9500886e376f62" & vbCrLf &
                                         "47d39105db9500f0f0f0f0f0f0f0f0f0696969adadadf0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0" & vbCrLf &
                                         "f0f0f0f0f0f0f0dddddd5f6060b6b7b7f0f0f0f0f0f0dc9a0e886e376f6247d39105db9500e1b1" & vbCrLf &
                                         "4af0f0f0f0f0f08f9090727373f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0" & vbCrLf &
                                         "f0f0f0f0d3d3d35f6060858686e6e6e68d836f6f6247d39105db9500dc9a0eecdfc3d3d3d37273" & vbCrLf &
                                         "73727373e6e6e6f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0" & vbCrLf &
                                         "f0e6e6e68f90905a5b5b616262b4ac9ad2b371cfb98aafaba28586865f6060a3a4a4f0f0f0f0f0" & vbCrLf &
                                         "f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f08f90" & vbCrLf &
                                         "906f7070a7a7a78586867c7d7d7c7d7d8f9090b6b7b7e6e6e6f0f0f0f0f0f0f0f0f0f0f0f0f0f0" & vbCrLf &
                                         "f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f08f9090727373e6e6e6f0f0" & vbCrLf &
                                         "f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0" & vbCrLf &
                                         "f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f08f9090727373e6e6e6f0f0f0f0f0f0f0f0f0f0f0" & vbCrLf &
                                         "f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0" & vbCrLf &
                                         "f0f0f0f0f0f0f0f0f0f08f9090727373e6e6e6f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0" & vbCrLf &
                                         "f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0" & vbCrLf &
                                         "f0e6e6e68f9090e6e6e6f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0" & vbCrLf &
                                         "f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0" & vbCrLf &
                                         "f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0" & vbCrLf &
                                         "f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0" & vbCrLf &
                                         "f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0" & vbCrLf &
                                         "f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0" & vbCrLf &
                                         "f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0" & vbCrLf &
                                         "f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0" & vbCrLf &
                                         "f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0" & vbCrLf &
                                         "f0030000000000" & vbCrLf &
                                         "}" &
                                          "  aus.  \par" & vbCrLf &
                                          "Bearbeiten Sie die auf ihr Unternehmen zutreffenden Zeilen und passen Sie diese an Ihre Begebenheiten an. Zum Bearbeiten einer Zeile klicken Sie diese doppelt an oder w\'e4hlen Sie \i\'84Bearbeiten\f1\ldblquote\i0  im Men\f0\'fc aus und es \'f6ffnet sich das Bearbeitungsfenster. \par" & vbCrLf &
                                          "Wenn Sie weitere Gef\'e4hrdungen erfassen wollen, k\'f6nnen Sie leere Zeilen oder Mustertexte aus ALLEVAN-Katalogen mit der Men\'fcschaltfl\'e4che (Burger) oder \'fcber den Men\'fceintrag \i ""Beurteilung > Inhalt > \i0 ...""" &
                                          " einf\'fcgen. " &
                                          "\par" & vbCrLf &
                                          "Nachdem Sie Gef\'e4hrdungen, Ma\'dfnahmen und Termine dokumentiert haben, k\'f6nnen Sie \'fcber den Men\'fceintrag \i ""Drucken"" \i0 Ihren Ausdruck starten.\par" & vbCrLf &
                                          vbCrLf &
                                          "\pard Hier endet der Assistent. \'dcber das Men\'fc \i\'84Extras > Einstellungen\f1\ldblquote\i0  k\f0\'f6nnen Sie die Anzeige des Assistenten konfigurieren.\f2\fs17\par" & vbCrLf &
                                          "}"

    ''' <summary>
    ''' Step 7 body for Globales.WizardmitMuster = True. In the shown code it is identical to
    ''' RtfSchritt7ohneMuster, including the embedded picture, so both branches of case 7 display
    ''' the same text until the two constants are edited apart.
    ''' </summary>
    Private Const RtfSchritt7mitMuster As String = "{\rtf1\ansi\ansicpg1252\deff0\nouicompat\deflang1031{\fonttbl{\f0\fswiss\fprq2\fcharset0 Arial;}{\f1\fswiss\fprq2 Arial;}" &
                                         "{\f2\fnil\fcharset0 Microsoft Sans Serif;}}" & vbCrLf &
                                         "{\colortbl ;\red0\green73\blue148;}" & vbCrLf &
                                         "{\*\generator Riched20 10.0.17763}\viewkind4\uc1 " & vbCrLf &
                                         "\pard\sa200\sl276\slmult1\b\f0\fs20 Hinweis: \b0 Die Anzeige der Gef\'e4hrdungsbeurteilungen ist an die Bildschirmgr\'f6\'dfe angepasst. " &
                                         "Sollten Sie einen kleinen Monitor haben, sind die einzelnen Gef\'e4hrdungen ggf. nicht lesbar. " &
                                         "Skalieren Sie daher \'fcber die Schaltfl\'e4che  \cf1 [""\fs16 A\fs20 A""]\cf0  den Text auf eine lesbare Gr\'f6\'dfe.\par" & vbCrLf &
                                         "Basisgef\'e4hrdungsbeurteilungen enthalten bereits typische Gef\'e4hrdungen und Ma\'dfnahmen. \par" & vbCrLf &
                                         "Blenden Sie in den Basisgef\'e4hrdungsbeurteilungen alle Zeilen, " &
                                         "die nicht auf Ihr Unternehmen zutreffen, durch Klick auf die Schaltfl\'e4che {\pict{\*\picprop}\wmetafile8\picw529\pich529\picwgoal300\pichgoal300 " & vbCrLf &
                                         "010009000003980300000000820300000000050000000b0200000000050000000c021102110282" & vbCrLf &
                                         "030000430f2000cc00000018001800000000001102110200000000280000001800000018000000" & vbCrLf &
                                         "0100180000000000c0060000c40e0000c40e00000000000000000000f0f0f0f0f0f0f0f0f0f0f0" & vbCrLf &
                                         "f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0" & vbCrLf &
                                         "f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0" & vbCrLf &
                                         "f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0" & vbCrLf &
                                         "f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0" & vbCrLf &
                                         "f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0" & vbCrLf &
                                         "f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0" & vbCrLf &
                                         "f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0" & vbCrLf &
                                         "f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0" & vbCrLf &
                                         "f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f08f9090a3a4a4f0f0f0f0f0f0f0f0f0f0f0f0f0f0" & vbCrLf &
                                         "f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0" & vbCrLf &
                                         "f0f0f0f0f0f0f0f0f0f08f9090727373e6e6e6f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0" & vbCrLf &
                                         "f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0" & vbCrLf &
                                         "f08f9090727373e6e6e6f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0" & vbCrLf &
                                         "f0f0f0f0f0f0f0e6e6e6adadad7273735657575657575657575657578586867a7b7b727373e6e6" & vbCrLf &
                                         "e6f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0c0c0" & vbCrLf &
                                         "c05f60607c7d7dc0c0c0e7c887e0ab3be1b14ae2cc9e7a7b7b5a5b5b707171d3d3d3f0f0f0f0f0" & vbCrLf &
                                         "f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0b6b7b75f6060cacacaf0f0" & vbCrLf &
                                         "f0e2b659db9500db9500db9500886e37716e65e6e6e6adadad5f6060d3d3d3f0f0f0f0f0f0f0f0" & vbCrLf &
                                         "f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0c0c0c05f6060d3d3d3f0f0f0ede5d2db9500db95" & vbCrLf &
                                         "00db9500886e376f6247d59c20f0f0f0f0f0f0b6b7b75f6060ddddddf0f0f0f0f0f0f0f0f0f0f0" & vbCrLf &
                                         "f0f0f0f0f0f0f0f0f0f0f0f0f08586868f9090f0f0f0f0f0f0ebd9b4db9500db9500886e376f62" & vbCrLf &
                                         "47d39105db9500f0f0f0f0f0f0f0f0f0696969adadadf0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0" & vbCrLf &
                                         "f0f0f0f0f0f0f0dddddd5f6060b6b7b7f0f0f0f0f0f0dc9a0e886e376f6247d39105db9500e1b1" & vbCrLf &
                                         "4af0f0f0f0f0f08f9090727373f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0" & vbCrLf &
                                         "f0f0f0f0d3d3d35f6060858686e6e6e68d836f6f6247d39105db9500dc9a0eecdfc3d3d3d37273" & vbCrLf &
                                         "73727373e6e6e6f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0" & vbCrLf &
                                         "f0e6e6e68f90905a5b5b616262b4ac9ad2b371cfb98aafaba28586865f6060a3a4a4f0f0f0f0f0" & vbCrLf &
                                         "f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f08f90" & vbCrLf &
                                         "906f7070a7a7a78586867c7d7d7c7d7d8f9090b6b7b7e6e6e6f0f0f0f0f0f0f0f0f0f0f0f0f0f0" & vbCrLf &
                                         "f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f08f9090727373e6e6e6f0f0" & vbCrLf &
                                         "f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0" & vbCrLf &
                                         "f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f08f9090727373e6e6e6f0f0f0f0f0f0f0f0f0f0f0" & vbCrLf &
                                         "f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0" & vbCrLf &
                                         "f0f0f0f0f0f0f0f0f0f08f9090727373e6e6e6f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0" & vbCrLf &
                                         "f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0" & vbCrLf &
                                         "f0e6e6e68f9090e6e6e6f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0" & vbCrLf &
                                         "f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0" & vbCrLf &
                                         "f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0" & vbCrLf &
                                         "f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0" & vbCrLf &
                                         "f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0" & vbCrLf &
                                         "f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0" & vbCrLf &
                                         "f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0" & vbCrLf &
                                         "f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0" & vbCrLf &
                                         "f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0f0" & vbCrLf &
                                         "f0030000000000" & vbCrLf &
                                         "}" &
                                          "  aus.  \par" & vbCrLf &
                                          "Bearbeiten Sie die auf ihr Unternehmen zutreffenden Zeilen und passen Sie diese an Ihre Begebenheiten an. Zum Bearbeiten einer Zeile klicken Sie diese doppelt an oder w\'e4hlen Sie \i\'84Bearbeiten\f1\ldblquote\i0  im Men\f0\'fc aus und es \'f6ffnet sich das Bearbeitungsfenster. \par" & vbCrLf &
                                          "Wenn Sie weitere Gef\'e4hrdungen erfassen wollen, k\'f6nnen Sie leere Zeilen oder Mustertexte aus ALLEVAN-Katalogen mit der Men\'fcschaltfl\'e4che (Burger) oder \'fcber den Men\'fceintrag \i ""Beurteilung > Inhalt > \i0 ...""" &
                                          " einf\'fcgen. " &
                                          "\par" & vbCrLf &
                                          "Nachdem Sie Gef\'e4hrdungen, Ma\'dfnahmen und Termine dokumentiert haben, k\'f6nnen Sie \'fcber den Men\'fceintrag \i ""Drucken"" \i0 Ihren Ausdruck starten.\par" & vbCrLf &
                                          vbCrLf &
                                          "\pard Hier endet der Assistent. \'dcber das Men\'fc \i\'84Extras > Einstellungen\f1\ldblquote\i0  k\f0\'f6nnen Sie die Anzeige des Assistenten konfigurieren.\f2\fs17\par" & vbCrLf &
                                          "}"

    ''' <summary>
    ''' Title for step 8. This step has one variant. Its text deals with picking entries from
    ''' catalogs rather than following on from step 7's closing paragraph.
    ''' </summary>
    Private Const RtfSchritt8Titel As String = "Gefährdungen aus Katalogen einfügen"
    ''' <summary>
    ''' Unlike the other bodies, this one uses Calibri as \f0 and \fs22, so its text is 11 pt
    ''' instead of the 10 pt (\fs20) used elsewhere. Only the final paragraph switches to \f1 at 8.5
    ''' pt (\fs17).
    ''' </summary>
    Private Const RtfSchritt8 As String = "{\rtf1\ansi\ansicpg1252\deff0\nouicompat\deflang1031{\fonttbl{\f0\fnil\fcharset0 Calibri;}{\f1\fnil\fcharset0 Microsoft Sans Serif;}}" & vbCrLf &
                                          "{\colortbl ;\red0\green73\blue148;}" & vbCrLf &
                                          "{\*\generator Riched20 10.0.17763}\viewkind4\uc1 " & vbCrLf &
                                          "\pard\sa200\sl276\slmult1\f0\fs22\lang7 Suchen Sie passenden Gef\'e4hrdungen in den verschiedenen Katalogen der ALLEVAN.\par" & vbCrLf &
                                          "Nutzen Sie hierf\'fcr die Such- und Filterfunktionen. \par" & vbCrLf &
                                          vbCrLf &
                                          "\pard Markieren Sie Ihre Auswahl und importieren Sie diese Zeilen mit der Schaltfl\'e4che \cf1 [""Auswahl \'fcbernehmen""] \cf0 in Ihre Gef\'e4hrdungsbeurteilung.\f1\fs17\lang1031\par" & vbCrLf &
                                          "}"

    ''' <summary>
    ''' Public entry point that callers use to switch the visible step. It does not show the form
    ''' and does not touch the window's visibility. It rebuilds the label from "Schritt " and the
    ''' number, then appends the matching title and loads the matching RTF body. Example:
    ''' SchrittAnzeigen(5) with Globales.WizardmitMuster = True gives "Schritt 5:
    ''' Unternehmensstruktur erstellen und Gefährdungsbeurteilungen bearbeiten" and
    ''' RtfSchritt5mitMuster. For a number outside 1 to 8, such as 0 or 9, the label becomes
    ''' "Schritt 9: " with no title, and RTFSchritt keeps whatever text it showed before.
    ''' </summary>
    Public Sub SchrittAnzeigen(schrittnummer As Integer)
        ' Assigning rather than appending here resets the label on every call. Without it, the &=
        ' in each Case would pile titles from earlier calls onto one another.
        lblSchrittNr.Text = "Schritt " & schrittnummer & ": "

        Select Case schrittnummer
            Case 1
                lblSchrittNr.Text &= RtfSchritt1Titel
                RTFSchritt.RichText = RtfSchritt1
            Case 2
                lblSchrittNr.Text &= RtfSchritt2Titel
                RTFSchritt.RichText = RtfSchritt2
            Case 3
                lblSchrittNr.Text &= RtfSchritt3Titel
                RTFSchritt.RichText = RtfSchritt3
            Case 4
                lblSchrittNr.Text &= RtfSchritt4Titel
                RTFSchritt.RichText = RtfSchritt4
            Case 5
                lblSchrittNr.Text &= RtfSchritt5Titel
                ' Globales.WizardmitMuster is read at the moment of the call. If the flag changes
                ' while a step is on screen, the shown text stays the same until SchrittAnzeigen
                ' is called again. The same holds for cases 6 and 7.
                If Globales.WizardmitMuster Then
                    RTFSchritt.RichText = RtfSchritt5mitMuster
                Else
                    RTFSchritt.RichText = RtfSchritt5ohneMuster
                End If
            Case 6
                lblSchrittNr.Text &= RtfSchritt6Titel
                If Globales.WizardmitMuster Then
                    RTFSchritt.RichText = RtfSchritt6mitMuster
                Else
                    RTFSchritt.RichText = RtfSchritt6ohneMuster
                End If
            Case 7
                lblSchrittNr.Text &= RtfSchritt7Titel
                If Globales.WizardmitMuster Then
                    RTFSchritt.RichText = RtfSchritt7mitMuster
                Else
                    RTFSchritt.RichText = RtfSchritt7ohneMuster
                End If
            Case 8
                lblSchrittNr.Text &= RtfSchritt8Titel
                RTFSchritt.RichText = RtfSchritt8
            ' Numbers without a Case fall through here and leave both the title part and
            ' RTFSchritt unchanged.
            Case Else

        End Select


    End Sub

    ''' <summary>
    ''' Runs on every Visible change in either direction. On show it places the form, attaches the
    ''' owner and calls WizardMenuAnzeigen(False). On hide, including the Hide calls in BtnOK_Click
    ''' and WizardForm_FormClosing, it only calls WizardMenuAnzeigen(True). The two calls therefore
    ''' follow the form's visibility.
    ''' </summary>
    Private Sub Wizard_VisibleChanged(sender As Object, e As EventArgs) Handles Me.VisibleChanged
        If Me.Visible Then
            ' Screen.FromControl picks the screen that holds the largest part of the main window,
            ' so with several monitors the wizard appears on the same monitor as Hauptfenster.
            Dim mainScreen = Screen.FromControl(Hauptfenster)
            Dim mainWorkingArea = mainScreen.WorkingArea
            ' immer linke Seite anzeigen
            Location = mainWorkingArea.Location

            ' immer rechts oben anzeigen
            Location = New Point(Location.X + Screen.FromControl(Hauptfenster).WorkingArea.Width - 40 - Width,
                                     Hauptfenster.Top + Hauptfenster.MainMenuStrip.Height * 2 + 40)

            ' Owner is assigned on each show, so a form that was re-owned or hidden meanwhile is
            ' attached again. An owned form stays in front of its owner and is minimized with it.
            ' Any exception from the assignment is logged and swallowed, so positioning and the
            ' menu call still take effect.
            Try
                If Not IsNothing(RealOwner) Then
                    Me.Owner = RealOwner
                Else
                    Me.Owner = Hauptfenster
                End If
            Catch ex As Exception
                NLogger.Log.Error(ex)
            End Try
            ' Runs after the Try block whether or not setting Owner failed.
            Hauptfenster.WizardMenuAnzeigen(False)

        Else
            ' Restores the menu state in every hide path, because every Hide, whether from OK or
            ' from a user close, passes through this branch.
            Hauptfenster.WizardMenuAnzeigen(True)
        End If

    End Sub

    ''' <summary>
    ''' Only this handler saves the checkbox. A checked ChkWizardNichtAnzeigen stores WizardAnzeigen
    ''' = False, and an unchecked one stores True. Saving comes before DatenLaden so that the
    ''' general settings area reloads the new value rather than the old one. Hiding comes last and
    ''' triggers Wizard_VisibleChanged, which calls WizardMenuAnzeigen(True).
    ''' </summary>
    Private Sub BtnOK_Click(sender As Object, e As EventArgs) Handles BtnOK.Click
        ConfigurationManager.WizardAnzeigen = Not ChkWizardNichtAnzeigen.Checked
        Hauptfenster.BereichExtras1.BereichEinstellungenAllgemein.DatenLaden()
        Me.Hide()
    End Sub

    ''' <summary>
    ''' A close request by the user while the form is visible is turned into Hide and cancelled, so
    ''' the instance survives and SchrittAnzeigen can be called on it again. A close by the owner,
    ''' an application exit or restart, or a shutdown goes ahead. VisibleChanged still fires and
    ''' restores the wizard menu entry. A close while hidden goes ahead. Only BtnOK_Click stores
    ''' ChkWizardNichtAnzeigen, so closing this way does not save the checkbox.
    ''' </summary>
    Private Sub WizardForm_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        If Me.Visible = True AndAlso e.CloseReason = CloseReason.UserClosing Then
            Me.Hide()
            e.Cancel = True
        End If

    End Sub

    ''' <summary>
    ''' Drag state for moving the window through PnlRahmen. All three mouse handlers below are wired
    ''' to PnlRahmen's events. IsMouseDown is True only between a left-button press and its release.
    ''' </summary>
    Private IsMouseDown As Boolean = False
    ''' <summary>
    ''' Holds the negated click point inside the panel. MouseMove adds it to the screen cursor
    ''' position to get the new form Location.
    ''' </summary>
    Private MouseOffset As Point

    Private Sub PnlWeiss_MouseDown(sender As Object, e As MouseEventArgs) Handles PnlRahmen.MouseDown
        If e.Button = Windows.Forms.MouseButtons.Left Then
            ' The offset is stored negated so that MouseMove can use Point.Offset as a
            ' subtraction. Example: a press at panel point (30, 10) stores (-30, -10). A later
            ' cursor position of (500, 300) on screen then moves the form to (470, 290).
            MouseOffset = New Point(-e.X, -e.Y)
            IsMouseDown = True
        End If
    End Sub

    Private Sub PnlWeiss_MouseUp(sender As Object, e As MouseEventArgs) Handles PnlRahmen.MouseUp
        If e.Button = Windows.Forms.MouseButtons.Left Then
            ' Only a left-button release ends the drag. Releasing another button leaves
            ' IsMouseDown unchanged.
            IsMouseDown = False
        End If
    End Sub

    Private Sub PnlWeiss_MouseMove(sender As Object, e As MouseEventArgs) Handles PnlRahmen.MouseMove
        ' Moves made without a preceding left press are ignored. The form follows the cursor on
        ' every MouseMove while the flag is set.
        If IsMouseDown Then
            ' Control.MousePosition is in screen coordinates, while e.X and e.Y are relative to
            ' the panel. That is why the stored panel offset is applied to the screen position
            ' rather than to e.Location.
            Dim mousePos As Point = Control.MousePosition
            mousePos.Offset(MouseOffset.X, MouseOffset.Y)
            Me.Location = mousePos
        End If
    End Sub

End Class
