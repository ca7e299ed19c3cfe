''' <summary>
''' ComClass exposes the public properties and methods below to COM clients. Each slot can be
''' reached through its own named property (Var1..Var50, Var1Name..Var50Name) or by number through
''' SetVarName and IncrementVar.
''' </summary>
<ComClass()> _
Public Class objFrequency
    ''' <summary>
    ''' ZoneName and Timeframe start as Nothing and zoneOrderInteger starts as 0. The constructor
    ''' leaves all three unset.
    ''' </summary>
    Public Property ZoneName As String
    ''' <summary>
    ''' Timeframe is an auto-implemented property with no logic behind it. No member of this class
    ''' reads, checks or resets it, so whatever text a caller assigns is returned unchanged on the
    ''' next read.
    ''' </summary>
    Public Property Timeframe As String
    ''' <summary>
    ''' No member of this class reads zoneOrderInteger or ties it to the slot arrays. Its value has
    ''' no effect on which entries the VarN properties, SetVarName or IncrementVar touch.
    ''' </summary>
    Public Property zoneOrderInteger As Integer

    ''' <summary>
    ''' Tally text for slots 0 to 50, so that VarField(n) backs VarN. The values are strings, so
    ''' IncrementVar converts them on every call.
    ''' </summary>
    Private VarField() As String
    ''' <summary>
    ''' Display names for the same slots as VarField. Entries are Nothing until set through a
    ''' VarNName property or SetVarName.
    ''' </summary>
    Private VarNameField() As String

    ''' <summary>
    ''' Reads or writes slot 1 of VarField directly. A slot that was never written returns "0". The
    ''' setter accepts any text, including Nothing. Text that is not a number makes the next
    ''' IncrementVar on this slot fail. Var2 to Var50 follow the same pattern, each with its own
    ''' index.
    ''' </summary>
    Public Property Var1() As String
        Get
            ' The getter returns the slot's text as stored, with no conversion or side effect. On
            ' a new object, two IncrementVar(1) calls make this return "2", and reading it any
            ' number of times never changes that count.
            Return Me.VarField(1)
        End Get
        Set(ByVal value As String)
            ' The setter replaces the whole slot rather than adding to it. Var1 = "5" followed by
            ' IncrementVar(1) leaves "6", and a later Var1 = "0" puts the tally back to the value
            ' the constructor gives it.
            Me.VarField(1) = value
        End Set
    End Property

    Public Property Var2() As String
        Get
            ' This getter reads the same array entry that IncrementVar(2) writes, so the named
            ' property and the numbered method never hold separate copies. The text returned here
            ' is whatever the latest write of either kind left.
            Return Me.VarField(2)
        End Get
        Set(ByVal value As String)
            ' Slots are independent entries in one array. Writing Var2 here changes only index 2,
            ' so IncrementVar(1) or IncrementVar(3) before or after this write leaves this value
            ' as it was.
            Me.VarField(2) = value
        End Set
    End Property

    Public Property Var3() As String
        Get
            Return Me.VarField(3)
        End Get
        Set(ByVal value As String)
            ' Writing numeric text with leading zeros is accepted as given. After IncrementVar
            ' converts and stores the sum, the zeros are gone: "007" becomes "8", and the getter
            ' returns "8" from then on.
            Me.VarField(3) = value
        End Set
    End Property

    Public Property Var4() As String
        Get
            ' Because each tally is stored as text, comparing two VarN values as strings orders
            ' them by characters, not by size. For example, "10" sorts before "9", so a reader
            ' that ranks slots needs to convert each value to a number first.
            Return Me.VarField(4)
        End Get
        Set(ByVal value As String)
            Me.VarField(4) = value
        End Set
    End Property

    Public Property Var5() As String
        Get
            Return Me.VarField(5)
        End Get
        Set(ByVal value As String)
            ' Negative text is a valid starting point, because IncrementVar only converts, adds
            ' and stores. Var5 = "-3" followed by two IncrementVar(5) calls leaves "-1", then "0"
            ' after a third.
            Me.VarField(5) = value
        End Set
    End Property

    Public Property Var6() As String
        Get
            Return Me.VarField(6)
        End Get
        Set(ByVal value As String)
            ' IncrementVar adds an Integer to a String, which Visual Basic evaluates as a Double
            ' sum before storing it back as text. A value written here as "2.5" therefore becomes
            ' "3.5" after IncrementVar(6), not a whole number.
            Me.VarField(6) = value
        End Set
    End Property

    Public Property Var7() As String
        Get
            Return Me.VarField(7)
        End Get
        Set(ByVal value As String)
            Me.VarField(7) = value
        End Set
    End Property

    Public Property Var8() As String
        Get
            ' The returned value is a String, which is immutable. A caller holding the result
            ' cannot change the slot through it, so only this property's setter or IncrementVar(8)
            ' can change what the next read returns.
            Return Me.VarField(8)
        End Get
        Set(ByVal value As String)
            Me.VarField(8) = value
        End Set
    End Property

    Public Property Var9() As String
        Get
            Return Me.VarField(9)
        End Get
        Set(ByVal value As String)
            ' The setter stores text without trimming or checking it. Whatever is assigned, the
            ' getter returns exactly that text until IncrementVar(9) replaces it with the
            ' formatted sum or another write overwrites it.
            Me.VarField(9) = value
        End Set
    End Property

    Public Property Var10() As String
        Get
            Return Me.VarField(10)
        End Get
        Set(ByVal value As String)
            Me.VarField(10) = value
        End Set
    End Property

    Public Property Var11() As String
        Get
            ' Each property hard-codes its own index in both the getter and the setter. When
            ' copying this block to make another slot, both numbers need changing together. If
            ' only one is changed, the property reads one slot and writes another.
            Return Me.VarField(11)
        End Get
        Set(ByVal value As String)
            Me.VarField(11) = value
        End Set
    End Property

    Public Property Var12() As String
        Get
            Return Me.VarField(12)
        End Get
        Set(ByVal value As String)
            Me.VarField(12) = value
        End Set
    End Property

    Public Property Var13() As String
        Get
            Return Me.VarField(13)
        End Get
        Set(ByVal value As String)
            Me.VarField(13) = value
        End Set
    End Property

    Public Property Var14() As String
        Get
            Return Me.VarField(14)
        End Get
        Set(ByVal value As String)
            ' A total across slots is not kept anywhere in this class. Adding up Var1 to Var50
            ' means reading each property and converting its text to a number, because the values
            ' are strings and string concatenation would join them instead.
            Me.VarField(14) = value
        End Set
    End Property

    Public Property Var15() As String
        Get
            Return Me.VarField(15)
        End Get
        Set(ByVal value As String)
            Me.VarField(15) = value
        End Set
    End Property

    Public Property Var16() As String
        Get
            Return Me.VarField(16)
        End Get
        Set(ByVal value As String)
            Me.VarField(16) = value
        End Set
    End Property

    Public Property Var17() As String
        Get
            Return Me.VarField(17)
        End Get
        Set(ByVal value As String)
            Me.VarField(17) = value
        End Set
    End Property

    Public Property Var18() As String
        Get
            Return Me.VarField(18)
        End Get
        Set(ByVal value As String)
            Me.VarField(18) = value
        End Set
    End Property

    Public Property Var19() As String
        Get
            Return Me.VarField(19)
        End Get
        Set(ByVal value As String)
            Me.VarField(19) = value
        End Set
    End Property

    Public Property Var20() As String
        Get
            ' Setting a slot to a starting count and then incrementing continues from that count.
            ' Var20 = "10" followed by three IncrementVar(20) calls leaves "13" here.
            Return Me.VarField(20)
        End Get
        Set(ByVal value As String)
            Me.VarField(20) = value
        End Set
    End Property

    Public Property Var21() As String
        Get
            Return Me.VarField(21)
        End Get
        Set(ByVal value As String)
            Me.VarField(21) = value
        End Set
    End Property

    Public Property Var22() As String
        Get
            Return Me.VarField(22)
        End Get
        Set(ByVal value As String)
            Me.VarField(22) = value
        End Set
    End Property

    Public Property Var23() As String
        Get
            Return Me.VarField(23)
        End Get
        Set(ByVal value As String)
            Me.VarField(23) = value
        End Set
    End Property

    Public Property Var24() As String
        Get
            Return Me.VarField(24)
        End Get
        Set(ByVal value As String)
            Me.VarField(24) = value
        End Set
    End Property

    Public Property Var25() As String
        Get
            Return Me.VarField(25)
        End Get
        Set(ByVal value As String)
            ' There is no upper limit on a tally. IncrementVar keeps adding one to whatever number
            ' the text holds, and this getter returns the resulting text without capping or
            ' wrapping it.
            Me.VarField(25) = value
        End Set
    End Property

    Public Property Var26() As String
        Get
            Return Me.VarField(26)
        End Get
        Set(ByVal value As String)
            Me.VarField(26) = value
        End Set
    End Property

    Public Property Var27() As String
        Get
            Return Me.VarField(27)
        End Get
        Set(ByVal value As String)
            Me.VarField(27) = value
        End Set
    End Property

    Public Property Var28() As String
        Get
            Return Me.VarField(28)
        End Get
        Set(ByVal value As String)
            Me.VarField(28) = value
        End Set
    End Property

    Public Property Var29() As String
        Get
            Return Me.VarField(29)
        End Get
        Set(ByVal value As String)
            Me.VarField(29) = value
        End Set
    End Property

    Public Property Var30() As String
        Get
            Return Me.VarField(30)
        End Get
        Set(ByVal value As String)
            ' A getter on an unused slot still returns "0", so a reader cannot tell from this
            ' value alone whether slot 30 was counted zero times or explicitly set to "0".
            Me.VarField(30) = value
        End Set
    End Property

    Public Property Var31() As String
        Get
            Return Me.VarField(31)
        End Get
        Set(ByVal value As String)
            Me.VarField(31) = value
        End Set
    End Property

    Public Property Var32() As String
        Get
            Return Me.VarField(32)
        End Get
        Set(ByVal value As String)
            Me.VarField(32) = value
        End Set
    End Property

    Public Property Var33() As String
        Get
            Return Me.VarField(33)
        End Get
        Set(ByVal value As String)
            Me.VarField(33) = value
        End Set
    End Property

    Public Property Var34() As String
        Get
            Return Me.VarField(34)
        End Get
        Set(ByVal value As String)
            Me.VarField(34) = value
        End Set
    End Property

    Public Property Var35() As String
        Get
            Return Me.VarField(35)
        End Get
        Set(ByVal value As String)
            ' Each VarN property is a separate member visible to COM clients. A client can reach
            ' slot 35 here by name or through IncrementVar(35), and both paths change the same
            ' array entry.
            Me.VarField(35) = value
        End Set
    End Property

    Public Property Var36() As String
        Get
            Return Me.VarField(36)
        End Get
        Set(ByVal value As String)
            Me.VarField(36) = value
        End Set
    End Property

    Public Property Var37() As String
        Get
            Return Me.VarField(37)
        End Get
        Set(ByVal value As String)
            Me.VarField(37) = value
        End Set
    End Property

    Public Property Var38() As String
        Get
            Return Me.VarField(38)
        End Get
        Set(ByVal value As String)
            Me.VarField(38) = value
        End Set
    End Property

    Public Property Var39() As String
        Get
            Return Me.VarField(39)
        End Get
        Set(ByVal value As String)
            Me.VarField(39) = value
        End Set
    End Property

    Public Property Var40() As String
        Get
            Return Me.VarField(40)
        End Get
        Set(ByVal value As String)
            ' The write goes straight into VarField. No event, flag or timestamp records that slot
            ' 40 changed, so nothing in this class can tell a set value from a counted one
            ' afterward.
            Me.VarField(40) = value
        End Set
    End Property

    Public Property Var41() As String
        Get
            Return Me.VarField(41)
        End Get
        Set(ByVal value As String)
            Me.VarField(41) = value
        End Set
    End Property

    Public Property Var42() As String
        Get
            Return Me.VarField(42)
        End Get
        Set(ByVal value As String)
            Me.VarField(42) = value
        End Set
    End Property

    Public Property Var43() As String
        Get
            Return Me.VarField(43)
        End Get
        Set(ByVal value As String)
            Me.VarField(43) = value
        End Set
    End Property

    Public Property Var44() As String
        Get
            Return Me.VarField(44)
        End Get
        Set(ByVal value As String)
            Me.VarField(44) = value
        End Set
    End Property

    Public Property Var45() As String
        Get
            Return Me.VarField(45)
        End Get
        Set(ByVal value As String)
            ' Reading through the property and writing through IncrementVar can be interleaved
            ' freely. Read "4", call IncrementVar(45), and the next read of Var45 returns "5".
            Me.VarField(45) = value
        End Set
    End Property

    Public Property Var46() As String
        Get
            Return Me.VarField(46)
        End Get
        Set(ByVal value As String)
            Me.VarField(46) = value
        End Set
    End Property

    Public Property Var47() As String
        Get
            Return Me.VarField(47)
        End Get
        Set(ByVal value As String)
            Me.VarField(47) = value
        End Set
    End Property

    Public Property Var48() As String
        Get
            Return Me.VarField(48)
        End Get
        Set(ByVal value As String)
            Me.VarField(48) = value
        End Set
    End Property

    Public Property Var49() As String
        Get
            ' Var49 sits one below the top index. Like every other VarN property, it reads and
            ' writes only its own hard-coded entry and is not affected by the values of its
            ' neighbors.
            Return Me.VarField(49)
        End Get
        Set(ByVal value As String)
            Me.VarField(49) = value
        End Set
    End Property

    ''' <summary>
    ''' Var50 uses the highest index the arrays allow. A Var51 property would also need the array
    ''' bounds in New raised to 51, or it throws IndexOutOfRangeException.
    ''' </summary>
    Public Property Var50() As String
        Get
            Return Me.VarField(50)
        End Get
        Set(ByVal value As String)
            ' Writing Var50 goes to the last entry of the array that New allocates.
            ' IncrementVar(50) changes this same entry, which is the highest index the method
            ' accepts.
            Me.VarField(50) = value
        End Set
    End Property

    ''' <summary>
    ''' Reads or writes slot 1 of VarNameField. SetVarName(1, ...) writes the same entry, so
    ''' whichever call comes last wins. Var2Name to Var50Name follow the same pattern.
    ''' </summary>
    Public Property Var1Name() As String
        Get
            ' Names and tallies live in separate arrays. Reading or writing Var1Name never touches
            ' VarField(1), and IncrementVar(1) never touches this name, so renaming a slot keeps
            ' its count.
            Return Me.VarNameField(1)
        End Get
        Set(ByVal value As String)
            ' The name is never parsed or converted by this class, so any text is accepted,
            ' including text made only of digits. IncrementVar reads only VarField and never looks
            ' at names.
            Me.VarNameField(1) = value
        End Set
    End Property

    Public Property Var2Name() As String
        Get
            Return Me.VarNameField(2)
        End Get
        Set(ByVal value As String)
            Me.VarNameField(2) = value
        End Set
    End Property

    Public Property Var3Name() As String
        Get
            Return Me.VarNameField(3)
        End Get
        Set(ByVal value As String)
            Me.VarNameField(3) = value
        End Set
    End Property

    Public Property Var4Name() As String
        Get
            Return Me.VarNameField(4)
        End Get
        Set(ByVal value As String)
            Me.VarNameField(4) = value
        End Set
    End Property

    Public Property Var5Name() As String
        Get
            Return Me.VarNameField(5)
        End Get
        Set(ByVal value As String)
            Me.VarNameField(5) = value
        End Set
    End Property

    Public Property Var6Name() As String
        Get
            Return Me.VarNameField(6)
        End Get
        Set(ByVal value As String)
            ' The class has no lookup from a name back to its index. Finding the slot that carries
            ' a given name means reading the VarNName properties, or calling code that tracks the
            ' index, one by one.
            Me.VarNameField(6) = value
        End Set
    End Property

    Public Property Var7Name() As String
        Get
            Return Me.VarNameField(7)
        End Get
        Set(ByVal value As String)
            Me.VarNameField(7) = value
        End Set
    End Property

    Public Property Var8Name() As String
        Get
            Return Me.VarNameField(8)
        End Get
        Set(ByVal value As String)
            Me.VarNameField(8) = value
        End Set
    End Property

    Public Property Var9Name() As String
        Get
            Return Me.VarNameField(9)
        End Get
        Set(ByVal value As String)
            Me.VarNameField(9) = value
        End Set
    End Property

    Public Property Var10Name() As String
        Get
            Return Me.VarNameField(10)
        End Get
        Set(ByVal value As String)
            Me.VarNameField(10) = value
        End Set
    End Property

    Public Property Var11Name() As String
        Get
            Return Me.VarNameField(11)
        End Get
        Set(ByVal value As String)
            Me.VarNameField(11) = value
        End Set
    End Property

    Public Property Var12Name() As String
        Get
            Return Me.VarNameField(12)
        End Get
        Set(ByVal value As String)
            Me.VarNameField(12) = value
        End Set
    End Property

    Public Property Var13Name() As String
        Get
            Return Me.VarNameField(13)
        End Get
        Set(ByVal value As String)
            ' Setting Var13Name stores the text at index 13 and nothing else. The same text may
            ' also be stored under other indexes, and each copy is kept independently.
            Me.VarNameField(13) = value
        End Set
    End Property

    Public Property Var14Name() As String
        Get
            Return Me.VarNameField(14)
        End Get
        Set(ByVal value As String)
            Me.VarNameField(14) = value
        End Set
    End Property

    Public Property Var15Name() As String
        Get
            Return Me.VarNameField(15)
        End Get
        Set(ByVal value As String)
            Me.VarNameField(15) = value
        End Set
    End Property

    Public Property Var16Name() As String
        Get
            Return Me.VarNameField(16)
        End Get
        Set(ByVal value As String)
            Me.VarNameField(16) = value
        End Set
    End Property

    Public Property Var17Name() As String
        Get
            Return Me.VarNameField(17)
        End Get
        Set(ByVal value As String)
            Me.VarNameField(17) = value
        End Set
    End Property

    Public Property Var18Name() As String
        Get
            Return Me.VarNameField(18)
        End Get
        Set(ByVal value As String)
            Me.VarNameField(18) = value
        End Set
    End Property

    Public Property Var19Name() As String
        Get
            Return Me.VarNameField(19)
        End Get
        Set(ByVal value As String)
            Me.VarNameField(19) = value
        End Set
    End Property

    Public Property Var20Name() As String
        Get
            Return Me.VarNameField(20)
        End Get
        Set(ByVal value As String)
            Me.VarNameField(20) = value
        End Set
    End Property

    Public Property Var21Name() As String
        Get
            Return Me.VarNameField(21)
        End Get
        Set(ByVal value As String)
            Me.VarNameField(21) = value
        End Set
    End Property

    Public Property Var22Name() As String
        Get
            Return Me.VarNameField(22)
        End Get
        Set(ByVal value As String)
            Me.VarNameField(22) = value
        End Set
    End Property

    Public Property Var23Name() As String
        Get
            Return Me.VarNameField(23)
        End Get
        Set(ByVal value As String)
            Me.VarNameField(23) = value
        End Set
    End Property

    Public Property Var24Name() As String
        Get
            Return Me.VarNameField(24)
        End Get
        Set(ByVal value As String)
            Me.VarNameField(24) = value
        End Set
    End Property

    Public Property Var25Name() As String
        Get
            ' Clearing a name by assigning Nothing here returns the slot to its unnamed starting
            ' state, while the tally at VarField(25) keeps whatever count it already had.
            Return Me.VarNameField(25)
        End Get
        Set(ByVal value As String)
            Me.VarNameField(25) = value
        End Set
    End Property

    Public Property Var26Name() As String
        Get
            Return Me.VarNameField(26)
        End Get
        Set(ByVal value As String)
            Me.VarNameField(26) = value
        End Set
    End Property

    Public Property Var27Name() As String
        Get
            Return Me.VarNameField(27)
        End Get
        Set(ByVal value As String)
            Me.VarNameField(27) = value
        End Set
    End Property

    Public Property Var28Name() As String
        Get
            Return Me.VarNameField(28)
        End Get
        Set(ByVal value As String)
            Me.VarNameField(28) = value
        End Set
    End Property

    Public Property Var29Name() As String
        Get
            Return Me.VarNameField(29)
        End Get
        Set(ByVal value As String)
            Me.VarNameField(29) = value
        End Set
    End Property

    Public Property Var30Name() As String
        Get
            Return Me.VarNameField(30)
        End Get
        Set(ByVal value As String)
            Me.VarNameField(30) = value
        End Set
    End Property

    Public Property Var31Name() As String
        Get
            Return Me.VarNameField(31)
        End Get
        Set(ByVal value As String)
            Me.VarNameField(31) = value
        End Set
    End Property

    Public Property Var32Name() As String
        Get
            Return Me.VarNameField(32)
        End Get
        Set(ByVal value As String)
            Me.VarNameField(32) = value
        End Set
    End Property

    Public Property Var33Name() As String
        Get
            Return Me.VarNameField(33)
        End Get
        Set(ByVal value As String)
            Me.VarNameField(33) = value
        End Set
    End Property

    Public Property Var34Name() As String
        Get
            Return Me.VarNameField(34)
        End Get
        Set(ByVal value As String)
            Me.VarNameField(34) = value
        End Set
    End Property

    Public Property Var35Name() As String
        Get
            Return Me.VarNameField(35)
        End Get
        Set(ByVal value As String)
            Me.VarNameField(35) = value
        End Set
    End Property

    Public Property Var36Name() As String
        Get
            Return Me.VarNameField(36)
        End Get
        Set(ByVal value As String)
            Me.VarNameField(36) = value
        End Set
    End Property

    Public Property Var37Name() As String
        Get
            Return Me.VarNameField(37)
        End Get
        Set(ByVal value As String)
            Me.VarNameField(37) = value
        End Set
    End Property

    Public Property Var38Name() As String
        Get
            Return Me.VarNameField(38)
        End Get
        Set(ByVal value As String)
            ' Like the tally properties, each name property hard-codes its index twice. A name
            ' getter and setter that disagree would make a label written under one number appear
            ' under another.
            Me.VarNameField(38) = value
        End Set
    End Property

    Public Property Var39Name() As String
        Get
            Return Me.VarNameField(39)
        End Get
        Set(ByVal value As String)
            Me.VarNameField(39) = value
        End Set
    End Property

    Public Property Var40Name() As String
        Get
            Return Me.VarNameField(40)
        End Get
        Set(ByVal value As String)
            Me.VarNameField(40) = value
        End Set
    End Property

    Public Property Var41Name() As String
        Get
            Return Me.VarNameField(41)
        End Get
        Set(ByVal value As String)
            Me.VarNameField(41) = value
        End Set
    End Property

    Public Property Var42Name() As String
        Get
            Return Me.VarNameField(42)
        End Get
        Set(ByVal value As String)
            Me.VarNameField(42) = value
        End Set
    End Property

    Public Property Var43Name() As String
        Get
            Return Me.VarNameField(43)
        End Get
        Set(ByVal value As String)
            Me.VarNameField(43) = value
        End Set
    End Property

    Public Property Var44Name() As String
        Get
            Return Me.VarNameField(44)
        End Get
        Set(ByVal value As String)
            Me.VarNameField(44) = value
        End Set
    End Property

    Public Property Var45Name() As String
        Get
            Return Me.VarNameField(45)
        End Get
        Set(ByVal value As String)
            Me.VarNameField(45) = value
        End Set
    End Property

    Public Property Var46Name() As String
        Get
            Return Me.VarNameField(46)
        End Get
        Set(ByVal value As String)
            Me.VarNameField(46) = value
        End Set
    End Property

    Public Property Var47Name() As String
        Get
            Return Me.VarNameField(47)
        End Get
        Set(ByVal value As String)
            Me.VarNameField(47) = value
        End Set
    End Property

    Public Property Var48Name() As String
        Get
            Return Me.VarNameField(48)
        End Get
        Set(ByVal value As String)
            Me.VarNameField(48) = value
        End Set
    End Property

    Public Property Var49Name() As String
        Get
            Return Me.VarNameField(49)
        End Get
        Set(ByVal value As String)
            Me.VarNameField(49) = value
        End Set
    End Property

    Public Property Var50Name() As String
        Get
            Return Me.VarNameField(50)
        End Get
        Set(ByVal value As String)
            ' Var50Name uses index 50, the same top entry as Var50. SetVarName(50, ...) is the
            ' highest call that reaches it, and it writes the value this getter returns.
            Me.VarNameField(50) = value
        End Set
    End Property

    ''' <summary>
    ''' Stores a display name for slot index, the same slot that the matching VarNName property
    ''' reads. No check is made for duplicate names or Nothing. An index outside 0 to 50 throws
    ''' IndexOutOfRangeException.
    ''' </summary>
    Public Sub SetVarName(index As Integer, name As String)
        ' SetVarName does no range check of its own, so the bound chosen in New is its only limit.
        ' Index 0 is accepted, but no VarNName property reads entry 0 back, so a name stored there
        ' is never returned by this class.
        VarNameField(index) = name
    End Sub

    ''' <summary>
    ''' Adds one to the tally in slot index. Index 1 to 50 is the same slot as Var1 to Var50. Index
    ''' 0 is a valid slot that no named property reads.
    ''' </summary>
    Public Sub IncrementVar(index As Integer)
        ' The stored text is converted to a number, 1 is added, and the sum is stored back as
        ' text, so "0" becomes "1" and "41" becomes "42". Adding an Integer to a String like this
        ' compiles only with Option Strict Off. Text that does not parse as a number, such as a
        ' label written through a VarN setter, makes this line throw InvalidCastException. An
        ' index outside 0 to 50 throws IndexOutOfRangeException.
        VarField(index) += 1
    End Sub

    ''' <summary>
    ''' Both arrays exist only after this constructor runs, so every property and method depends on
    ''' it. It is public and takes no parameters, which a COM client needs in order to create the
    ''' object.
    ''' </summary>
    Sub New()
        ' New String(50) {} gives an upper bound of 50, so each array holds 51 entries, 0 to 50.
        ' Slots 1 to 50 back Var1..Var50 and Var1Name..Var50Name. Slot 0 is never reached through
        ' a named property, which keeps each property number equal to its array index.
        Me.VarField = New String(50) {}
        ' VarNameField is given the same bound as VarField, so each index valid for IncrementVar
        ' is also valid for SetVarName. Changing one bound without the other would let the two
        ' numbered methods accept different ranges.
        Me.VarNameField = New String(50) {}

        ' Every tally starts as "0", including slot 0. This lets IncrementVar work on a new object
        ' without setting the value first. The names are not filled in and stay Nothing until set.
        For VarCount As Integer = 0 To 50 Step 1
            ' The loop runs from 0 to 50 inclusive, which is 51 passes and matches the array bound
            ' exactly. A higher upper limit here than in the New String(...) lines would throw
            ' IndexOutOfRangeException during construction. A lower one would leave the top slots
            ' Nothing, so Var50 would return Nothing.
            Me.VarField(VarCount) = "0"
        Next

    End Sub


End Class
