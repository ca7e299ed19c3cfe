''' <summary>
''' Options of the solar gain check: the country whose building regulations apply.
''' </summary>
Public Class pnlCriterion3ArgClass
    Public country As RegsCountry = RegsCountry.England
End Class
