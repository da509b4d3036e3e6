<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ZusatzkatalogAuswahl
    Inherits Basiselement

    'Das Formular überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Wird vom Windows Form-Designer benötigt.
    Private components As System.ComponentModel.IContainer

    'Hinweis: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
    'Das Bearbeiten ist mit dem Windows Form-Designer möglich.  
    'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        components = New ComponentModel.Container()
        PnlBasis = New AllevanPanel(components)
        BtnKatalogAnzeigen = New AllevanButton()
        ClbKatalogauswahl = New CheckedListBox()
        LblAuswahlAnleitung = New Label()
        BtnWeiter = New AllevanButton()
        LblAuswahlHinweis = New Label()
        PnlBasis.SuspendLayout()
        SuspendLayout()
        ' 
        ' PnlBasis
        ' 
        PnlBasis.AutoScroll = True
        PnlBasis.BackColor = Color.FromArgb(CByte(250), CByte(250), CByte(250))
        PnlBasis.Controls.Add(BtnKatalogAnzeigen)
        PnlBasis.Controls.Add(ClbKatalogauswahl)
        PnlBasis.Controls.Add(LblAuswahlAnleitung)
        PnlBasis.Controls.Add(BtnWeiter)
        PnlBasis.Controls.Add(LblAuswahlHinweis)
        PnlBasis.Dock = DockStyle.Fill
        PnlBasis.ForeColor = Color.FromArgb(CByte(0), CByte(0), CByte(0))
        PnlBasis.Location = New Point(0, 0)
        PnlBasis.Margin = New Padding(0)
        PnlBasis.MausradGesperrt = False
        PnlBasis.Name = "PnlBasis"
        PnlBasis.Size = New Size(632, 300)
        PnlBasis.TabIndex = 62
        ' 
        ' BtnKatalogAnzeigen
        ' 
        BtnKatalogAnzeigen.BackColor = Color.FromArgb(CByte(201), CByte(201), CByte(201))
        BtnKatalogAnzeigen.Cursor = Cursors.Hand
        BtnKatalogAnzeigen.FlatAppearance.BorderColor = Color.FromArgb(CByte(201), CByte(201), CByte(201))
        BtnKatalogAnzeigen.FlatStyle = FlatStyle.Flat
        BtnKatalogAnzeigen.Font = New Font("Arial", 12F)
        BtnKatalogAnzeigen.ForeColor = Color.FromArgb(CByte(0), CByte(0), CByte(0))
        BtnKatalogAnzeigen.Location = New Point(13, 200)
        BtnKatalogAnzeigen.Name = "BtnKatalogAnzeigen"
        BtnKatalogAnzeigen.Size = New Size(287, 31)
        BtnKatalogAnzeigen.TabIndex = 5
        BtnKatalogAnzeigen.Text = "Gewählten Katalog anzeigen"
        BtnKatalogAnzeigen.UseVisualStyleBackColor = False
        ' 
        ' ClbKatalogauswahl
        ' 
        ClbKatalogauswahl.FormattingEnabled = True
        ClbKatalogauswahl.Location = New Point(13, 82)
        ClbKatalogauswahl.Name = "ClbKatalogauswahl"
        ClbKatalogauswahl.Size = New Size(446, 112)
        ClbKatalogauswahl.TabIndex = 3
        ' 
        ' LblAuswahlAnleitung
        ' 
        LblAuswahlAnleitung.AutoSize = True
        LblAuswahlAnleitung.Font = New Font("Arial", 10F)
        LblAuswahlAnleitung.Location = New Point(10, 9)
        LblAuswahlAnleitung.Margin = New Padding(3, 10, 3, 0)
        LblAuswahlAnleitung.Name = "LblAuswahlAnleitung"
        LblAuswahlAnleitung.Size = New Size(564, 32)
        LblAuswahlAnleitung.TabIndex = 1
        LblAuswahlAnleitung.Text = "Hier können Sie Themenkataloge und weitere branchenübergreifende Kataloge wählen, " & vbCrLf & "die Sie als Beurteilung Ihrem Unternehmen hinzufügen wollen:"
        ' 
        ' BtnWeiter
        ' 
        BtnWeiter.BackColor = Color.FromArgb(CByte(201), CByte(201), CByte(201))
        BtnWeiter.Cursor = Cursors.Hand
        BtnWeiter.FlatAppearance.BorderColor = Color.FromArgb(CByte(201), CByte(201), CByte(201))
        BtnWeiter.FlatStyle = FlatStyle.Flat
        BtnWeiter.Font = New Font("Arial", 12F)
        BtnWeiter.ForeColor = Color.FromArgb(CByte(0), CByte(0), CByte(0))
        BtnWeiter.Location = New Point(465, 163)
        BtnWeiter.Name = "BtnWeiter"
        BtnWeiter.Size = New Size(158, 31)
        BtnWeiter.TabIndex = 4
        BtnWeiter.Text = "Weiter"
        BtnWeiter.UseVisualStyleBackColor = False
        ' 
        ' LblAuswahlHinweis
        ' 
        LblAuswahlHinweis.AutoSize = True
        LblAuswahlHinweis.Font = New Font("Arial", 10F, FontStyle.Italic)
        LblAuswahlHinweis.Location = New Point(10, 63)
        LblAuswahlHinweis.Name = "LblAuswahlHinweis"
        LblAuswahlHinweis.Size = New Size(296, 16)
        LblAuswahlHinweis.TabIndex = 2
        LblAuswahlHinweis.Text = "Hinweis: Sie können beliebig viele auswählen."
        ' 
        ' ZusatzkatalogAuswahl
        ' 
        AutoScaleDimensions = New SizeF(96F, 96F)
        Controls.Add(PnlBasis)
        DoubleBuffered = True
        Margin = New Padding(0)
        Name = "ZusatzkatalogAuswahl"
        Size = New Size(632, 300)
        PnlBasis.ResumeLayout(False)
        PnlBasis.PerformLayout()
        ResumeLayout(False)
    End Sub
    Friend WithEvents PnlBasis As AllevanPanel
    Friend WithEvents BtnWeiter As AllevanButton
    Friend WithEvents LblAuswahlHinweis As Label
    Friend WithEvents LblAuswahlAnleitung As Label
    Friend WithEvents ClbKatalogauswahl As CheckedListBox
    Friend WithEvents BtnKatalogAnzeigen As AllevanButton
End Class
