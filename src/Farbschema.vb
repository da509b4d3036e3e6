' Builds one full set of display colours from a choice of two schemes, holding one Farbkombination
' for every pairing of element and state, such as SchaltflaecheInaktiv or UntermenueAusgewaehlt.
' Each field gets its own Farbkombination when the object is created. The constructor that takes a
' Farbschemas value then overwrites each field's Hintergrund, Vordergrund and Rahmen, and for menu
' entries only, also Schriftformat. The ALLEVAN case uses fixed RGB values built around the shared
' DGUVBlau, while the Windows case takes nearly all colours from SystemColors. Callers read the
' public fields after construction, and nothing in the class changes them afterwards.
Option Explicit On
Option Strict On

Public Class Farbschema
    ''' <summary>
    ''' Every field is initialised with As New, which runs before either constructor body, so by
    ''' default each Farbschema owns separate Farbkombination objects and the Select block below
    ''' only sets properties on objects that already exist.
    ''' </summary>
    Public Mengentexte As New Farbkombination
    Public SchaltflaecheNormal As New Farbkombination
    Public SchaltflaecheAngesteuert As New Farbkombination
    Public SchaltflaecheInaktiv As New Farbkombination
    Public EingabefelderNormal As New Farbkombination
    Public EingabefelderAngesteuert As New Farbkombination
    Public EingabefelderInaktiv As New Farbkombination
    Public TexteingabeNormal As New Farbkombination
    Public TexteingabeAngesteuert As New Farbkombination
    Public TexteingabeInaktiv As New Farbkombination
    Public HauptmenueAktivierbar As New Farbkombination
    Public HauptmenueAngesteuert As New Farbkombination
    Public HauptmenueAusgewaehlt As New Farbkombination
    Public HauptmenueInaktiv As New Farbkombination
    Public UntermenueAktivierbar As New Farbkombination
    Public UntermenueAngesteuert As New Farbkombination
    Public UntermenueAusgewaehlt As New Farbkombination
    Public UntermenueInaktiv As New Farbkombination
    Public TabellenKopf As New Farbkombination
    Public TabellenZeileAusgewaehlt As New Farbkombination
    Public TabellenZeileNormal As New Farbkombination
    Public TabellenZeileInaktiv As New Farbkombination

    ''' <summary>
    ''' A Shared Color that is not ReadOnly: Color is a structure, so the ALLEVAN case copies its
    ''' value into each combination when it runs, and reassigning it later affects only schemes
    ''' built afterwards. The three-argument FromArgb gives an opaque colour, that is alpha 255 with
    ''' red 0, green 73 and blue 148.
    ''' </summary>
    Public Shared DGUVBlau As Color = Color.FromArgb(0, 73, 148)

    ''' <summary>
    ''' Leaves every combination exactly as its field initialiser created it; no colour is filled
    ''' in.
    ''' </summary>
    Public Sub New()
    End Sub

    ' Mit diesem Konstruktor wird ein Farbkombination gem DGUV-Farbschema erzeugt. Es gibt damit einen einheitlichen Satz von Farben
    Public Sub New(typ As Farbschemas)
        ' There is no Case Else, so a value matching neither Case gives the same result as the
        ' parameterless constructor.
        Select Case typ
            Case Farbschemas.ALLEVAN
                Mengentexte.Hintergrund = Color.FromArgb(255, 255, 255)
                Mengentexte.Vordergrund = Color.FromArgb(000, 000, 000)
                Mengentexte.Rahmen = Color.FromArgb(000, 000, 000)

                ' Schaltflaeche states step from the light grey 230 of Normal to a DGUVBlau fill
                ' with white text for Angesteuert. Inaktiv lightens the background to 245 and
                ' greys both text and frame to 111.
                SchaltflaecheNormal.Hintergrund = Color.FromArgb(230, 230, 230)
                SchaltflaecheNormal.Vordergrund = Color.FromArgb(000, 000, 000)
                SchaltflaecheNormal.Rahmen = Color.FromArgb(000, 000, 000)

                SchaltflaecheAngesteuert.Hintergrund = DGUVBlau
                SchaltflaecheAngesteuert.Vordergrund = Color.FromArgb(255, 255, 255)
                SchaltflaecheAngesteuert.Rahmen = Color.FromArgb(000, 000, 000)

                SchaltflaecheInaktiv.Hintergrund = Color.FromArgb(245, 245, 245)
                SchaltflaecheInaktiv.Vordergrund = Color.FromArgb(111, 111, 111)
                SchaltflaecheInaktiv.Rahmen = Color.FromArgb(111, 111, 111)

                ' Eingabefelder and Texteingabe differ only in how they show Angesteuert.
                ' Eingabefelder switch to a DGUVBlau fill with white text, while Texteingabe keep
                ' the white background and black text and turn only the frame DGUVBlau. Their
                ' Inaktiv combinations are identical (white, text 85, frame 215), so change both
                ' together to keep disabled inputs alike.
                EingabefelderNormal.Hintergrund = Color.FromArgb(230, 230, 230)
                EingabefelderNormal.Vordergrund = Color.FromArgb(000, 000, 000)
                EingabefelderNormal.Rahmen = Color.FromArgb(000, 000, 000)

                EingabefelderAngesteuert.Hintergrund = DGUVBlau
                EingabefelderAngesteuert.Vordergrund = Color.FromArgb(255, 255, 255)
                EingabefelderAngesteuert.Rahmen = DGUVBlau

                EingabefelderInaktiv.Hintergrund = Color.FromArgb(255, 255, 255)
                EingabefelderInaktiv.Vordergrund = Color.FromArgb(85, 85, 85)
                EingabefelderInaktiv.Rahmen = Color.FromArgb(215, 215, 215)

                TexteingabeNormal.Hintergrund = Color.FromArgb(255, 255, 255)
                TexteingabeNormal.Vordergrund = Color.FromArgb(000, 000, 000)
                TexteingabeNormal.Rahmen = Color.FromArgb(000, 000, 000)

                TexteingabeAngesteuert.Hintergrund = Color.FromArgb(255, 255, 255)
                TexteingabeAngesteuert.Vordergrund = Color.FromArgb(000, 000, 000)
                TexteingabeAngesteuert.Rahmen = DGUVBlau

                TexteingabeInaktiv.Hintergrund = Color.FromArgb(255, 255, 255)
                TexteingabeInaktiv.Vordergrund = Color.FromArgb(85, 85, 85)
                TexteingabeInaktiv.Rahmen = Color.FromArgb(215, 215, 215)

                ' The main menu sits on a DGUVBlau bar. Aktivierbar and Inaktiv differ only in
                ' text colour (white versus grey 230). Angesteuert keeps the blue background with
                ' blue text, a white frame and a bold font. Ausgewaehlt is the only state with a
                ' light background (230) and black text.
                HauptmenueAktivierbar.Hintergrund = DGUVBlau
                HauptmenueAktivierbar.Vordergrund = Color.FromArgb(255, 255, 255)
                HauptmenueAktivierbar.Rahmen = DGUVBlau
                ' Only menu combinations set Schriftformat, in both schemes; every other entry
                ' keeps the value New Farbkombination gave it.
                HauptmenueAktivierbar.Schriftformat = FontStyle.Regular

                HauptmenueAngesteuert.Hintergrund = DGUVBlau
                HauptmenueAngesteuert.Vordergrund = DGUVBlau
                HauptmenueAngesteuert.Rahmen = Color.FromArgb(255, 255, 255)
                HauptmenueAngesteuert.Schriftformat = FontStyle.Bold

                HauptmenueAusgewaehlt.Hintergrund = Color.FromArgb(230, 230, 230)
                HauptmenueAusgewaehlt.Vordergrund = Color.FromArgb(000, 000, 000)
                HauptmenueAusgewaehlt.Rahmen = DGUVBlau
                HauptmenueAusgewaehlt.Schriftformat = FontStyle.Bold

                HauptmenueInaktiv.Hintergrund = DGUVBlau
                HauptmenueInaktiv.Vordergrund = Color.FromArgb(230, 230, 230)
                HauptmenueInaktiv.Rahmen = DGUVBlau
                HauptmenueInaktiv.Schriftformat = FontStyle.Regular

                ' All submenu states except Ausgewaehlt share background 230. Angesteuert adds a
                ' black frame and a bold font, and Ausgewaehlt lightens the background to 250 and
                ' is bold. Inaktiv matches Aktivierbar except for the text, which turns grey 85.
                UntermenueAktivierbar.Hintergrund = Color.FromArgb(230, 230, 230)
                UntermenueAktivierbar.Vordergrund = Color.FromArgb(000, 000, 000)
                UntermenueAktivierbar.Rahmen = Color.FromArgb(215, 215, 215)
                UntermenueAktivierbar.Schriftformat = FontStyle.Regular

                UntermenueAngesteuert.Hintergrund = Color.FromArgb(230, 230, 230)
                UntermenueAngesteuert.Vordergrund = Color.FromArgb(000, 000, 000)
                UntermenueAngesteuert.Rahmen = Color.FromArgb(000, 000, 000)
                UntermenueAngesteuert.Schriftformat = FontStyle.Bold

                UntermenueAusgewaehlt.Hintergrund = Color.FromArgb(250, 250, 250)
                UntermenueAusgewaehlt.Vordergrund = Color.FromArgb(000, 000, 000)
                UntermenueAusgewaehlt.Rahmen = Color.FromArgb(215, 215, 215)
                UntermenueAusgewaehlt.Schriftformat = FontStyle.Bold

                UntermenueInaktiv.Hintergrund = Color.FromArgb(230, 230, 230)
                UntermenueInaktiv.Vordergrund = Color.FromArgb(85, 85, 85)
                UntermenueInaktiv.Rahmen = Color.FromArgb(215, 215, 215)
                UntermenueInaktiv.Schriftformat = FontStyle.Regular

                ' Table entries set only Hintergrund and Vordergrund, so their Rahmen and
                ' Schriftformat stay as New Farbkombination left them.
                TabellenKopf.Hintergrund = Color.FromArgb(240, 240, 240)
                TabellenKopf.Vordergrund = Color.FromArgb(0, 0, 0)
                ' The four-argument FromArgb takes alpha first, so this is an opaque colour with
                ' red 204, green 234 and blue 248, the same as FromArgb(204, 234, 248).
                TabellenZeileAusgewaehlt.Hintergrund = Color.FromArgb(255, 204, 234, 248)
                TabellenZeileAusgewaehlt.Vordergrund = Color.FromArgb(0, 0, 0)
                TabellenZeileNormal.Hintergrund = Color.FromArgb(255, 255, 255)
                TabellenZeileNormal.Vordergrund = Color.FromArgb(0, 0, 0)
                TabellenZeileInaktiv.Hintergrund = Color.FromArgb(230, 230, 230)
                TabellenZeileInaktiv.Vordergrund = Color.FromArgb(125, 125, 125)

            Case Farbschemas.Windows
                ' SystemColors values follow the colour settings of the Windows installation, so
                ' this scheme looks different depending on the machine's theme.
                Mengentexte.Hintergrund = SystemColors.Window
                Mengentexte.Vordergrund = SystemColors.WindowText
                Mengentexte.Rahmen = SystemColors.WindowText

                SchaltflaecheNormal.Hintergrund = SystemColors.Control
                SchaltflaecheNormal.Vordergrund = SystemColors.ControlText
                SchaltflaecheNormal.Rahmen = SystemColors.ControlText

                ' Angesteuert buttons use Highlight as background and HighlightText for both text
                ' and frame, which parallels the DGUVBlau fill the ALLEVAN case uses for the same
                ' state.
                SchaltflaecheAngesteuert.Hintergrund = SystemColors.Highlight
                SchaltflaecheAngesteuert.Vordergrund = SystemColors.HighlightText
                SchaltflaecheAngesteuert.Rahmen = SystemColors.HighlightText

                ' Inaktiv keeps the Control background of Normal and marks the state only through
                ' ControlDark text and frame.
                SchaltflaecheInaktiv.Hintergrund = SystemColors.Control
                SchaltflaecheInaktiv.Vordergrund = SystemColors.ControlDark
                SchaltflaecheInaktiv.Rahmen = SystemColors.ControlDark

                ' Unlike the ALLEVAN scheme, input fields and text inputs share the same Info
                ' colours here. Only their Angesteuert states differ: input fields take the
                ' Highlight background, while text inputs keep Info and show Highlight text.
                EingabefelderNormal.Hintergrund = SystemColors.Info
                EingabefelderNormal.Vordergrund = SystemColors.InfoText
                EingabefelderNormal.Rahmen = SystemColors.InfoText

                EingabefelderAngesteuert.Hintergrund = SystemColors.Highlight
                EingabefelderAngesteuert.Vordergrund = SystemColors.HighlightText
                EingabefelderAngesteuert.Rahmen = SystemColors.HighlightText

                EingabefelderInaktiv.Hintergrund = SystemColors.Info
                EingabefelderInaktiv.Vordergrund = SystemColors.ControlDark
                EingabefelderInaktiv.Rahmen = SystemColors.ControlDark

                TexteingabeNormal.Hintergrund = SystemColors.Info
                TexteingabeNormal.Vordergrund = SystemColors.InfoText
                TexteingabeNormal.Rahmen = SystemColors.InfoText

                TexteingabeAngesteuert.Hintergrund = SystemColors.Info
                TexteingabeAngesteuert.Vordergrund = SystemColors.Highlight
                TexteingabeAngesteuert.Rahmen = SystemColors.Highlight

                TexteingabeInaktiv.Hintergrund = SystemColors.Info
                TexteingabeInaktiv.Vordergrund = SystemColors.ControlDark
                TexteingabeInaktiv.Rahmen = SystemColors.ControlDark

                ' Hauptmenue and Untermenue get identical combinations here for Aktivierbar,
                ' Angesteuert and Inaktiv, and differ only in Ausgewaehlt. In Aktivierbar and
                ' Inaktiv the frame equals the background, so only Angesteuert shows a visible
                ' ControlText frame.
                HauptmenueAktivierbar.Hintergrund = SystemColors.ControlLightLight
                HauptmenueAktivierbar.Vordergrund = SystemColors.ControlText
                HauptmenueAktivierbar.Rahmen = SystemColors.ControlLightLight
                HauptmenueAktivierbar.Schriftformat = FontStyle.Regular

                HauptmenueAngesteuert.Hintergrund = SystemColors.ControlLightLight
                HauptmenueAngesteuert.Vordergrund = SystemColors.ControlText
                HauptmenueAngesteuert.Rahmen = SystemColors.ControlText
                HauptmenueAngesteuert.Schriftformat = FontStyle.Bold

                HauptmenueAusgewaehlt.Hintergrund = SystemColors.Highlight
                HauptmenueAusgewaehlt.Vordergrund = SystemColors.HighlightText
                HauptmenueAusgewaehlt.Rahmen = SystemColors.Highlight
                HauptmenueAusgewaehlt.Schriftformat = FontStyle.Bold

                HauptmenueInaktiv.Hintergrund = SystemColors.ControlLightLight
                HauptmenueInaktiv.Vordergrund = SystemColors.ControlDark
                HauptmenueInaktiv.Rahmen = SystemColors.ControlLightLight
                HauptmenueInaktiv.Schriftformat = FontStyle.Regular

                UntermenueAktivierbar.Hintergrund = SystemColors.ControlLightLight
                UntermenueAktivierbar.Vordergrund = SystemColors.ControlText
                UntermenueAktivierbar.Rahmen = SystemColors.ControlLightLight
                UntermenueAktivierbar.Schriftformat = FontStyle.Regular

                UntermenueAngesteuert.Hintergrund = SystemColors.ControlLightLight
                UntermenueAngesteuert.Vordergrund = SystemColors.ControlText
                UntermenueAngesteuert.Rahmen = SystemColors.ControlText
                UntermenueAngesteuert.Schriftformat = FontStyle.Bold

                ' A selected submenu entry stands out from the ControlLightLight of the other
                ' submenu states by using the Window background with WindowText, while a selected
                ' main menu entry uses Highlight.
                UntermenueAusgewaehlt.Hintergrund = SystemColors.Window
                UntermenueAusgewaehlt.Vordergrund = SystemColors.WindowText
                UntermenueAusgewaehlt.Rahmen = SystemColors.ControlLightLight
                UntermenueAusgewaehlt.Schriftformat = FontStyle.Bold

                UntermenueInaktiv.Hintergrund = SystemColors.ControlLightLight
                UntermenueInaktiv.Vordergrund = SystemColors.ControlDark
                UntermenueInaktiv.Rahmen = SystemColors.ControlLightLight
                UntermenueInaktiv.Schriftformat = FontStyle.Regular

                ' The table colours are fixed values identical to the ALLEVAN block and ignore the
                ' Windows settings. Change both blocks together to keep tables looking the same in
                ' either scheme.
                TabellenKopf.Hintergrund = Color.FromArgb(240, 240, 240)
                TabellenKopf.Vordergrund = Color.FromArgb(0, 0, 0)
                TabellenZeileAusgewaehlt.Hintergrund = Color.FromArgb(255, 204, 234, 248)
                TabellenZeileAusgewaehlt.Vordergrund = Color.FromArgb(0, 0, 0)
                TabellenZeileNormal.Hintergrund = Color.FromArgb(255, 255, 255)
                TabellenZeileNormal.Vordergrund = Color.FromArgb(0, 0, 0)
                TabellenZeileInaktiv.Hintergrund = Color.FromArgb(230, 230, 230)
                TabellenZeileInaktiv.Vordergrund = Color.FromArgb(125, 125, 125)
        End Select


    End Sub

End Class
