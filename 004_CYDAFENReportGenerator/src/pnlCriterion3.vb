''' <summary>
''' Options panel of the solar gain check: the country whose regulations apply, one radio button a
''' country. IsValid hands the choice to the report as reportGlobals.args.
''' </summary>
Public Class pnlCriterion3

    Public Sub New()
        InitializeComponent()
        radEngland.Text = RegsCountry.England.ToString()
        radScotland.Text = RegsCountry.Scotland.ToString()
        radWales.Text = RegsCountry.Wales.ToString()
    End Sub

    Public Function IsValid() As Boolean
        Dim country As RegsCountry = RegsCountry.England
        If radScotland.Checked Then country = RegsCountry.Scotland
        If radWales.Checked Then country = RegsCountry.Wales
        reportGlobals.args = New pnlCriterion3ArgClass With {.country = country}
        Return True
    End Function

End Class
