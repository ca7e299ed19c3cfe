''' <summary>
''' Plain data holders: objFreqSched carries a Name plus 24 string fields, Var1 to Var24, and
''' objFreqDayType links a Name to a Schedule string; neither class has any behavior, so filling and
''' reading them is left to callers.
''' </summary>
Public Class objFreqSched
    Public Property Name As String
    ''' <summary>
    ''' Every Var field starts as the text "0", so an unassigned field reads as that string rather
    ''' than Nothing.
    ''' </summary>
    Public Property Var1 As String = "0"
    Public Property Var2 As String = "0"
    Public Property Var3 As String = "0"
    Public Property Var4 As String = "0"
    Public Property Var5 As String = "0"
    Public Property Var6 As String = "0"
    Public Property Var7 As String = "0"
    Public Property Var8 As String = "0"
    Public Property Var9 As String = "0"
    Public Property Var10 As String = "0"
    Public Property Var11 As String = "0"
    Public Property Var12 As String = "0"
    Public Property Var13 As String = "0"
    Public Property Var14 As String = "0"
    Public Property Var15 As String = "0"
    Public Property Var16 As String = "0"
    Public Property Var17 As String = "0"
    Public Property Var18 As String = "0"
    Public Property Var19 As String = "0"
    Public Property Var20 As String = "0"
    Public Property Var21 As String = "0"
    Public Property Var22 As String = "0"
    Public Property Var23 As String = "0"
    Public Property Var24 As String = "0"

End Class

Public Class objFreqDayType
    Public Property Name As String
    Public Property Schedule As String
End Class
