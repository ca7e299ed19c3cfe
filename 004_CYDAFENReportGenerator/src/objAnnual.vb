' Holds one result row for a zone over a single reporting period. The row carries identifying
' values, the period and its granularity, and a total for each load kind, and it derives localized
' labels from the period settings. Callers fill the plain properties. eNumStringValue,
' periodOfTime and pOT are computed on every read from ResultPeriod and Category, so those two
' must be set before the labels are read. ResultPeriod picks which year, month, week or day the
' row covers, while Category names the granularity. The class does not check that the two agree.
Option Strict On

''' <summary>
''' ComClass exposes the public members to COM clients, so renaming or removing a public member
''' changes the interface those clients see.
''' </summary>
<ComClass()> _
Public Class objAnnual

    ''' <summary>
    ''' Values run Monthly = 0, Weekly = 1, Daily = 2. periodOfTime and pOT map these three to
    ''' labels and return an empty string for any other integer held in Category.
    ''' </summary>
    Public Enum TimePeriod As Integer
        Monthly
        Weekly
        Daily
    End Enum

    Private ValuesField As List(Of Double)
    Private PeaksField As List(Of Double)
    Private PeakHoursField As List(Of Integer)
    Private PeakDaysField As List(Of Integer)

    Private _Name As String
    Private _Category As TimePeriod
    Private _Multiplicity As Integer
    Private _FloorArea As Double
    Private _TsdFileName As String
    Private _ResultPeriod As LoadPeriod
    ''' <summary>
    ''' Starts as False and is only stored and returned by this class.
    ''' </summary>
    Private _partialData As Boolean = False
    Private _ZoneNameOrder As Integer
    Private _TsdNo As Integer

    ''' <summary>
    ''' Each load total starts at 0.0, so a row whose totals are never set reports zero rather than
    ''' a missing value.
    ''' </summary>
    Private _Heating As Double = 0.0
    Private _Cooling As Double = 0.0
    Private _Humidify As Double = 0.0
    Private _Dehumidify As Double = 0.0
    Private _Solar As Double = 0.0
    Private _Lighting As Double = 0.0
    Private _Occupancy As Double = 0.0
    Private _Equipment As Double = 0.0
    Private _Internal As Double = 0.0

    ''' <summary>
    ''' Values are consecutive from Annual = 0: January to December are 1 to 12, Week1 to Week53 are
    ''' 13 to 65, and Day1 to Day365 are 66 to 430. eNumStringValue depends on these exact
    ''' positions, so inserting, removing or reordering a member shifts every week and day number it
    ''' prints.
    ''' </summary>
    Public Enum LoadPeriod
        Annual

        January
        February
        March
        April
        May
        June
        July
        August
        September
        October
        November
        December

        Week1
        Week2
        Week3
        Week4
        Week5
        Week6
        Week7
        Week8
        Week9
        Week10
        Week11
        Week12
        Week13
        Week14
        Week15
        Week16
        Week17
        Week18
        Week19
        Week20
        Week21
        Week22
        Week23
        Week24
        Week25
        Week26
        Week27
        Week28
        Week29
        Week30
        Week31
        Week32
        Week33
        Week34
        Week35
        Week36
        Week37
        Week38
        Week39
        Week40
        Week41
        Week42
        Week43
        Week44
        Week45
        Week46
        Week47
        Week48
        Week49
        Week50
        Week51
        Week52
        Week53

        Day1
        Day2
        Day3
        Day4
        Day5
        Day6
        Day7
        Day8
        Day9
        Day10
        Day11
        Day12
        Day13
        Day14
        Day15
        Day16
        Day17
        Day18
        Day19
        Day20
        Day21
        Day22
        Day23
        Day24
        Day25
        Day26
        Day27
        Day28
        Day29
        Day30
        Day31
        Day32
        Day33
        Day34
        Day35
        Day36
        Day37
        Day38
        Day39
        Day40
        Day41
        Day42
        Day43
        Day44
        Day45
        Day46
        Day47
        Day48
        Day49
        Day50
        Day51
        Day52
        Day53
        Day54
        Day55
        Day56
        Day57
        Day58
        Day59
        Day60
        Day61
        Day62
        Day63
        Day64
        Day65
        Day66
        Day67
        Day68
        Day69
        Day70
        Day71
        Day72
        Day73
        Day74
        Day75
        Day76
        Day77
        Day78
        Day79
        Day80
        Day81
        Day82
        Day83
        Day84
        Day85
        Day86
        Day87
        Day88
        Day89
        Day90
        Day91
        Day92
        Day93
        Day94
        Day95
        Day96
        Day97
        Day98
        Day99
        Day100
        Day101
        Day102
        Day103
        Day104
        Day105
        Day106
        Day107
        Day108
        Day109
        Day110
        Day111
        Day112
        Day113
        Day114
        Day115
        Day116
        Day117
        Day118
        Day119
        Day120
        Day121
        Day122
        Day123
        Day124
        Day125
        Day126
        Day127
        Day128
        Day129
        Day130
        Day131
        Day132
        Day133
        Day134
        Day135
        Day136
        Day137
        Day138
        Day139
        Day140
        Day141
        Day142
        Day143
        Day144
        Day145
        Day146
        Day147
        Day148
        Day149
        Day150
        Day151
        Day152
        Day153
        Day154
        Day155
        Day156
        Day157
        Day158
        Day159
        Day160
        Day161
        Day162
        Day163
        Day164
        Day165
        Day166
        Day167
        Day168
        Day169
        Day170
        Day171
        Day172
        Day173
        Day174
        Day175
        Day176
        Day177
        Day178
        Day179
        Day180
        Day181
        Day182
        Day183
        Day184
        Day185
        Day186
        Day187
        Day188
        Day189
        Day190
        Day191
        Day192
        Day193
        Day194
        Day195
        Day196
        Day197
        Day198
        Day199
        Day200
        Day201
        Day202
        Day203
        Day204
        Day205
        Day206
        Day207
        Day208
        Day209
        Day210
        Day211
        Day212
        Day213
        Day214
        Day215
        Day216
        Day217
        Day218
        Day219
        Day220
        Day221
        Day222
        Day223
        Day224
        Day225
        Day226
        Day227
        Day228
        Day229
        Day230
        Day231
        Day232
        Day233
        Day234
        Day235
        Day236
        Day237
        Day238
        Day239
        Day240
        Day241
        Day242
        Day243
        Day244
        Day245
        Day246
        Day247
        Day248
        Day249
        Day250
        Day251
        Day252
        Day253
        Day254
        Day255
        Day256
        Day257
        Day258
        Day259
        Day260
        Day261
        Day262
        Day263
        Day264
        Day265
        Day266
        Day267
        Day268
        Day269
        Day270
        Day271
        Day272
        Day273
        Day274
        Day275
        Day276
        Day277
        Day278
        Day279
        Day280
        Day281
        Day282
        Day283
        Day284
        Day285
        Day286
        Day287
        Day288
        Day289
        Day290
        Day291
        Day292
        Day293
        Day294
        Day295
        Day296
        Day297
        Day298
        Day299
        Day300
        Day301
        Day302
        Day303
        Day304
        Day305
        Day306
        Day307
        Day308
        Day309
        Day310
        Day311
        Day312
        Day313
        Day314
        Day315
        Day316
        Day317
        Day318
        Day319
        Day320
        Day321
        Day322
        Day323
        Day324
        Day325
        Day326
        Day327
        Day328
        Day329
        Day330
        Day331
        Day332
        Day333
        Day334
        Day335
        Day336
        Day337
        Day338
        Day339
        Day340
        Day341
        Day342
        Day343
        Day344
        Day345
        Day346
        Day347
        Day348
        Day349
        Day350
        Day351
        Day352
        Day353
        Day354
        Day355
        Day356
        Day357
        Day358
        Day359
        Day360
        Day361
        Day362
        Day363
        Day364
        Day365
    End Enum

#Region "Get/Set"
    Public Property Name() As String
        Get
            Return Me._Name
        End Get
        Set(ByVal Value As String)
            Me._Name = Value
        End Set
    End Property

    ''' <summary>
    ''' Category defaults to Monthly (0) until set. It is independent of ResultPeriod, and nothing
    ''' here keeps the two consistent.
    ''' </summary>
    Public Property Category() As TimePeriod
        Get
            Return Me._Category
        End Get
        Set(ByVal Value As TimePeriod)
            Me._Category = Value
        End Set
    End Property

    ''' <summary>
    ''' Multiplicity and FloorArea are stored as given. No property in this class multiplies or
    ''' divides any total by them.
    ''' </summary>
    Public Property Multiplicity() As Integer
        Get
            Return _Multiplicity
        End Get
        Set(ByVal Value As Integer)
            Me._Multiplicity = Value
        End Set
    End Property

    Public Property FloorArea() As Double
        Get
            Return Me._FloorArea
        End Get
        Set(ByVal Value As Double)
            Me._FloorArea = Value
        End Set
    End Property
    Public Property TsdFileName() As String
        Get
            Return Me._TsdFileName
        End Get
        Set(ByVal Value As String)
            Me._TsdFileName = Value
        End Set
    End Property
    ''' <summary>
    ''' The field is never initialized, so ResultPeriod starts at Annual (0). A row labelled before
    ''' this is set shows the annual report name.
    ''' </summary>
    Public Property ResultPeriod() As LoadPeriod
        Get
            Return Me._ResultPeriod
        End Get
        Set(ByVal Value As LoadPeriod)
            Me._ResultPeriod = Value
        End Set
    End Property

    Public Property partialData() As Boolean
        Get
            Return Me._partialData
        End Get
        Set(ByVal Value As Boolean)
            Me._partialData = Value
        End Set
    End Property
    Public Property ZoneNameOrder() As Integer
        Get
            Return Me._ZoneNameOrder
        End Get
        Set(ByVal Value As Integer)
            Me._ZoneNameOrder = Value
        End Set
    End Property
    Public Property TsdNo() As Integer
        Get
            Return Me._TsdNo
        End Get
        Set(ByVal Value As Integer)
            Me._TsdNo = Value
        End Set
    End Property

#Region "Blue Ocean"

    ''' <summary>
    ''' Heating through Equipment each hold one figure for the period in ResultPeriod. The class
    ''' applies no unit conversion or scaling to them.
    ''' </summary>
    Public Property Heating() As Double
        Get
            Return Me._Heating
        End Get
        Set(ByVal Value As Double)
            Me._Heating = Value
        End Set
    End Property
    Public Property Cooling() As Double
        Get
            Return Me._Cooling
        End Get
        Set(ByVal Value As Double)
            Me._Cooling = Value
        End Set
    End Property

    Public Property Humidify() As Double
        Get
            Return Me._Humidify
        End Get
        Set(ByVal Value As Double)
            Me._Humidify = Value
        End Set
    End Property
    Public Property Dehumidify() As Double
        Get
            Return Me._Dehumidify
        End Get
        Set(ByVal Value As Double)
            Me._Dehumidify = Value
        End Set
    End Property

    Public Property Solar() As Double
        Get
            Return Me._Solar
        End Get
        Set(ByVal Value As Double)
            Me._Solar = Value
        End Set
    End Property
    Public Property Lighting() As Double
        Get
            Return Me._Lighting
        End Get
        Set(ByVal Value As Double)
            Me._Lighting = Value
        End Set
    End Property

    Public Property Occupancy() As Double
        Get
            Return Me._Occupancy
        End Get
        Set(ByVal Value As Double)
            Me._Occupancy = Value
        End Set
    End Property


    Public Property Equipment() As Double
        Get
            Return Me._Equipment
        End Get
        Set(ByVal Value As Double)
            Me._Equipment = Value
        End Set
    End Property

    ''' <summary>
    ''' Internal is a separately stored total, not computed from Occupancy, Lighting and Equipment,
    ''' so whoever fills the row must set it.
    ''' </summary>
    Public Property Internal() As Double
        Get
            Return Me._Internal
        End Get
        Set(ByVal Value As Double)
            Me._Internal = Value
        End Set
    End Property

#End Region
#End Region


    ''' <summary>
    ''' Builds the display label for ResultPeriod by looking up resource keys through
    ''' reportGlobals.RM. Annual and the months map to fixed keys, while weeks and days append a
    ''' period number computed from the enum value.
    ''' </summary>
    Public ReadOnly Property eNumStringValue() As String

        Get

            ' Starts as Nothing, so a ResultPeriod outside 0 to 430 matches no case and the
            ' property returns Nothing rather than an empty string.
            Dim eNumValueString As String = Nothing
            Select Case ResultPeriod
                Case LoadPeriod.Annual
                    eNumValueString = reportGlobals.RM.GetString("AL_ReportName")
                Case LoadPeriod.January
                    eNumValueString = reportGlobals.RM.GetString("F_TimeframeJan")
                Case LoadPeriod.February
                    eNumValueString = reportGlobals.RM.GetString("F_TimeframeFeb")
                Case LoadPeriod.March
                    eNumValueString = reportGlobals.RM.GetString("F_TimeframeMar")
                Case LoadPeriod.April
                    eNumValueString = reportGlobals.RM.GetString("F_TimeframeApr")
                Case LoadPeriod.May
                    eNumValueString = reportGlobals.RM.GetString("F_TimeframeMay")
                Case LoadPeriod.June
                    eNumValueString = reportGlobals.RM.GetString("F_TimeframeJun")
                Case LoadPeriod.July
                    eNumValueString = reportGlobals.RM.GetString("F_TimeframeJul")
                Case LoadPeriod.August
                    eNumValueString = reportGlobals.RM.GetString("F_TimeframeAug")
                Case LoadPeriod.September
                    eNumValueString = reportGlobals.RM.GetString("F_TimeframeSep")
                Case LoadPeriod.October
                    eNumValueString = reportGlobals.RM.GetString("F_TimeframeOct")
                Case LoadPeriod.November
                    eNumValueString = reportGlobals.RM.GetString("F_TimeframeNov")
                Case LoadPeriod.December
                    eNumValueString = reportGlobals.RM.GetString("F_TimeframeDec")
                ' Week numbers are the enum value minus 12: Week1 is 13, giving 1, and Week53 is
                ' 65, giving 53.
                Case LoadPeriod.Week1 To LoadPeriod.Week53
                    eNumValueString = reportGlobals.RM.GetString("AL_Week") & " " & (Convert.ToInt32(ResultPeriod) - 12).ToString
                ' Day numbers are the enum value minus 65: Day1 is 66, giving 1, and Day365 is
                ' 430, giving 365. This range case works only because the Day members follow
                ' Week53 directly.
                Case LoadPeriod.Day1 To LoadPeriod.Day365
                    eNumValueString = reportGlobals.RM.GetString("AL_Day") & " " & (Convert.ToInt32(ResultPeriod) - 65).ToString
            End Select

            Return eNumValueString

        End Get

    End Property


    ''' <summary>
    ''' Computed on each read from Category, not ResultPeriod. A row whose Category disagrees with
    ''' its ResultPeriod therefore gets a granularity label that does not match its period label.
    ''' </summary>
    Public ReadOnly Property periodOfTime() As String

        Get

            Dim pOTs As String

            Select Case Category
                Case TimePeriod.Monthly
                    pOTs = reportGlobals.RM.GetString("AL_Monthly")
                Case TimePeriod.Weekly
                    pOTs = reportGlobals.RM.GetString("AL_Weekly")
                Case TimePeriod.Daily
                    pOTs = reportGlobals.RM.GetString("AL_Daily")
                Case Else
                    ' Falls back to an empty string, unlike eNumStringValue, so this property
                    ' never returns Nothing.
                    pOTs = ""
            End Select

            Return pOTs

        End Get

    End Property

    ''' <summary>
    ''' Returns the label under AL_Month, AL_Week or AL_Day for Category. eNumStringValue places the
    ''' AL_Week and AL_Day text in front of week and day numbers, so changing those resources
    ''' affects both properties.
    ''' </summary>
    Public ReadOnly Property pOT() As String

        Get

            Dim POTs As String

            Select Case Category
                Case TimePeriod.Monthly
                    POTs = reportGlobals.RM.GetString("AL_Month")
                Case TimePeriod.Weekly
                    POTs = reportGlobals.RM.GetString("AL_Week")
                Case TimePeriod.Daily
                    POTs = reportGlobals.RM.GetString("AL_Day")
                Case Else
                    ' Same empty-string fallback as periodOfTime for a Category outside the three
                    ' defined values.
                    POTs = ""
            End Select

            Return POTs

        End Get

    End Property

End Class
