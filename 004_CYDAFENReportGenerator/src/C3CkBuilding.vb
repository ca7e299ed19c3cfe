Imports System.Collections.ObjectModel

''' <summary>
''' Holds a weather file name, a weather enum value and the zones, plus four lookup functions. None
''' of the lookups read WeatherFileName, WeatherEnum or Zones. Their results depend only on their
''' arguments, and each call builds a new object.
''' </summary>
Public Class C3CkBuilding

    ''' <summary>
    ''' Nothing in this class keeps this name in step with WeatherEnum. The solar lookups take the
    ''' weather as a parameter instead of reading either property.
    ''' </summary>
    Property WeatherFileName As String
    Property WeatherEnum As WeatherFileEnum  'to be used by new method
    ''' <summary>
    ''' Starts as an empty collection, so it is not Nothing unless a caller assigns Nothing.
    ''' </summary>
    Property Zones As New Collection(Of C3CkZone)

    ''' <summary>
    ''' Maps an activity ID to nine positional values. IDs run from 1000 to 1316 with gaps (1011,
    ''' 1027, 1035, 1037, 1047, 1048, 1051, 1058, 1061, 1062, 1075, 1076, 1091, 1092, 1116, 1117,
    ''' 1139 to 1144, 1285 to 1287, 1298). ActivityLookupv2021 covers the same IDs plus 1317 to
    ''' 1320.
    ''' </summary>
    Public Function ActivityLookupv4_1d(ActivityID As Integer) As ActivityData

        ' Only the first matching Case runs. A second Case with an ID already used above would
        ' never be reached.
        Select Case ActivityID

            ' The third argument is written either as a fraction of two figures or as its decimal.
            ' VB's "/" always divides as floating point, so 25 / 1000 gives 0.025 and 22 / 200
            ' gives 0.11 rather than integer 0. The fourth argument is 0 except 9 on every
            ' Reception row, 10 on the sales and several eat/drink rows, 13.2 on
            ' LibMusGall_DisplayPublic and 22 on A1A2_Display.
            Case 1000
                ' B1_Store	B.1.2
                Return New ActivityData(True, False, 25 / 1000, 0, False, False, 0, False, 0)
            Case 1001
                ' B1_Circulation	B.1.3
                Return New ActivityData(False, True, 17.6 / 150, 0, False, False, 1, False, 0) 'CIBSE suggest no relaxation - but ADF treats as communal because it is not one person.
            ' 25.3 / 225 = 0.11244444, the value ActivityLookupv2021 writes as 0.112444444.
            Case 1002
                ' B1_Toilet	B.1.5
                Return New ActivityData(False, False, 25.3 / 225, 0, False, False, 1, False, 0)
            Case 1003
                ' B1_Reception	B.1.4
                Return New ActivityData(False, False, 0.100833334, 9, False, False, 1, False, 1)
            Case 1004
                ' B1_Plant	B.1.9
                Return New ActivityData(True, False, 22 / 200, 0, False, False, 0, False, 0)
            Case 1005
                ' B1_Office	B.1.6
                Return New ActivityData(True, False, 111 / 1000, 0, False, False, 1, True, 1) 'CIBSE suggest no relaxations.
            ' 27.2 / 165 = 0.16484848.
            Case 1006
                ' B1_Gym	B.1.11
                Return New ActivityData(False, True, 27.2 / 165, 0, False, False, 1, False, 1)
            Case 1007
                ' B1_Changing	B.1.12
                Return New ActivityData(False, True, 10 / 100, 0, False, False, 0, False, 0) 'ADF treats changing places as commercial
            Case 1008
                ' B1_FoodPrep	CIBSE table 2, industrial kitchen
                Return New ActivityData(False, False, 0.10803571, 0, False, False, 1, False, 0)
            Case 1009
                ' B1_EatDrink	CIBSE table 2, till points and seats
                Return New ActivityData(False, True, 52 / 180, 0, False, False, 1, False, 1)
            Case 1010
                ' B1_WkshpSS	washrooms
                Return New ActivityData(True, True, 15 / 300, 0, False, False, 2, True, 1)
            Case 1012
                ' A1A2_Laund   Laundry Y  N 0.1246667 N  Communal, +1   96% lighting power on from light sensors. No real time or speed of response controls, no occupancy control or non-addressable lighting
                Return New ActivityData(False, False, 0.12466667, 0, False, False, 1, False, 0)
            Case 1013
                ' C1_Hall	Dwelling Hall and stairway   N  Y 0.1833333 Y     96% lighting power on from light sensors. No real time or speed of response controls, no occupancy control or non-addressable lighting
                Return New ActivityData(False, True, 55 / 300, 0, False, False, 1, False, 0)
            Case 1014
                ' C1_EnsuiteBedroom	Bedroom	70% N  N 0.0944333 N     70% from dom bedroom +1   96% lighting power on from light sensors. No real time or speed of response controls, no occupancy control or non-addressable lighting
                Return New ActivityData(False, False, 0.09443265, 0, False, False, 1, False, 1)
            Case 1015
                ' C1_Changing	Changing Places	N/A Y 0.1190526 N     96% lighting power on from light sensors. No real time or speed of response controls, no occupancy control or non-addressable lighting
                Return New ActivityData(False, True, 0.11905263, 0, False, False, 0, False, 0)
            Case 1016
                ' C1_Circulation	Dwelling Hall and stairway   N  Y 0.1147239 Y     96% lighting power on from light sensors. No real time or speed of response controls, no occupancy control or non-addressable lighting
                Return New ActivityData(False, True, 37.4 / 326, 0, False, False, 1, False, 0)
            Case 1017
                ' C1_FoodPrep	Commercial   N  N 0.1080357 N     96% lighting power on from light sensors. No real time or speed of response controls, no occupancy control or non-addressable lighting
                Return New ActivityData(False, False, 0.10803571, 0, False, False, 1, False, 0)
            Case 1018
                ' C1_EatDrink	Dwelling kitchen/living Room   N  Y 0.1873874 Y     96% lighting power on from light sensors. No real time or speed of response controls, no occupancy control or non-addressable lighting
                Return New ActivityData(False, True, 104 / 555, 10, False, False, 1, False, 1) 'CIBSE suggest with no relaxations
            Case 1019
                ' C1_FitGym	Gymnasium Y  Y 0.140175439 N     96% lighting power on from light sensors. No real time or speed of response controls, no occupancy control or non-addressable lighting
                Return New ActivityData(False, True, 0.14017543, 0, False, False, 1, False, 1)
            Case 1020
                ' C1_Laund	Laundry Y  N 0.121 N     96% lighting power on from light sensors. No real time or speed of response controls, no occupancy control or non-addressable lighting
                Return New ActivityData(False, False, 0.121, 0, False, False, 1, False, 0)
            Case 1021
                ' C1_Plant	Plant   N  N 0.11 N  Plant room   96% lighting power on from light sensors. No real time or speed of response controls, no occupancy control or non-addressable lighting
                Return New ActivityData(True, False, 22 / 200, 0, False, False, 0, False, 0)
            Case 1022
                ' C1_Reception	Reception Y  Y 0.1046012 Y     96% lighting power on from light sensors. No real time or speed of response controls, no occupancy control or non-addressable lighting
                Return New ActivityData(False, False, 0.10460123, 9, False, False, 1, False, 1)
            Case 1023
                ' C1_Toilet	Toilet   N  Y 0.1178571 Y     96% lighting power on from light sensors. No real time or speed of response controls, no occupancy control or non-addressable lighting
                Return New ActivityData(False, False, 49.5 / 420, 0, False, False, 1, False, 0)
            Case 1024
                ' C1_Swim	Swimming pool   N  Y 0.1395417 Y     96% lighting power on from light sensors. No real time or speed of response controls, no occupancy control or non-addressable lighting
                Return New ActivityData(False, True, 0.13954167, 0, False, False, 1, False, 1)
            Case 1025
                ' C1_DrySptHall	DrySportsHall Y  Y 0.04122807 Y     96% lighting power on from light sensors. No real time or speed of response controls, no occupancy control or non-addressable lightin
                Return New ActivityData(False, True, 2.35 / 57, 0, False, False, 2, True, 1)
            Case 1026
                ' C1_Store	Store Y  N 0.11 N     96% lighting power on from light sensors. No real time or speed of response controls, no occupancy control or non-addressable lighting
                Return New ActivityData(True, False, 22 / 200, 0, False, False, 0, False, 0)
            Case 1028
                ' C1_Office	Office Y  Y 0.1060667 Y     96% lighting power on from light sensors. No real time or speed of response controls, no occupancy control or non-addressable lighting
                Return New ActivityData(True, False, 0.10606667, 0, False, False, 1, True, 1) 'CIBSE suggest no relaxations.
            Case 1029
                ' A345_Circulation	Dwelling Hall and stairway   N  Y 0.1276396 Y     96% lighting power on from light sensors. No real time or speed of response controls, no occupancy control or non-addressable lighting
                Return New ActivityData(False, True, 0.12763964, 0, False, False, 1, False, 0)
            Case 1030
                ' A345_EatDrink	Dwelling kitchen/living Room   N  Y 0.2 Y     96% lighting power on from light sensors. No real time or speed of response controls, no occupancy control or non-addressable lighting
                Return New ActivityData(False, True, 0.2, 10, False, False, 1, False, 1) 'CIBSE suggest a sq m based quirk, this is based on dwellings so +10 lux. Schedule states max 300, FX, Exact figure was 322, don't know why.
            Case 1031
                ' A345_FoodPrep	Kitchen food prep   No No 0.11 No     96% lighting power on from light sensors. No real time or speed of response controls, no occupancy control or non-addressable lighting
                Return New ActivityData(False, False, 0.11, 0, False, False, 1, False, 0)
            Case 1032
                ' A345_Store	Storage Yes  No 0.12375 No     96% lighting power on from light sensors. No real time or speed of response controls, no occupancy control or non-addressable lighting
                Return New ActivityData(True, False, 0.12375, 0, False, False, 0, False, 0)
            Case 1033
                ' A345_Stage	Stage No  Yes 0.03592437 No     96% lighting power on from light sensors. No real time or speed of response controls, no occupancy control or non-addressable lighting
                Return New ActivityData(False, True, 0.03592437, 0, False, False, 0, False, 0)
            Case 1034
                ' A345_Plant	Plant Yes  No 0.11 No     96% lighting power on from light sensors. No real time or speed of response controls, no occupancy control or non-addressable lighting
                Return New ActivityData(True, False, 22 / 200, 0, False, False, 0, False, 0)
            Case 1036
                ' A345_Toilet	Toilet No  Yes 0.08840491 Yes     96% lighting power on from light sensors. No real time or speed of response controls, no occupancy control or non-addressable lighting
                Return New ActivityData(False, False, 0.08840491, 0, False, False, 1, False, 0)
            Case 1038
                ' A345_Office	Office Yes  Yes 0.1094366 Yes     96% lighting power on from light sensors. No real time or speed of response controls, no occupancy control or non-addressable lighting
                Return New ActivityData(True, False, 0.10943662, 0, False, False, 1, True, 1) 'CIBSE suggest no relaxations.
            Case 1039
                ' Indust_Circulation	Transport		Yes	 Y 0.12375 N     All LED lighting, automatic On/Off from HF presence detector sensors
                Return New ActivityData(False, True, 0.12375, 0, False, False, 1, False, 0)
            Case 1040
                ' Indust_EatDrink	Dwelling kitchen/living Room		Yes	 Y 0.1777778 Y     All LED lighting, automatic On/Off from HF presence detector sensors
                Return New ActivityData(False, True, 112 / 630, 0, False, False, 1, False, 1)
            Case 1041
                ' Indust_FoodPrep	Catering		Yes	 N 0.2126667 N     All LED lighting, automatic On/Off from HF presence detector sensors
                Return New ActivityData(False, False, 0.21266666, 0, False, False, 1, False, 0)
            Case 1042
                ' Indust_IndProcess	Night shift		Yes	 Y 0.05 N     All LED lighting, automatic On/Off from HF presence detector sensors
                Return New ActivityData(True, True, 15 / 300, 0, False, False, 2, True, 1)
            Case 1043
                ' Indust_Lab	Night shift		Yes	 Y 0.05 N     All LED lighting, automatic On/Off from HF presence detector sensors
                Return New ActivityData(True, True, 15 / 300, 0, False, False, 2, True, 1)
            Case 1044
                ' Indust_Plant	Plant		Yes	 N 0.11 N     All LED lighting, automatic On/Off from HF presence detector sensors
                Return New ActivityData(True, False, 22 / 200, 0, False, False, 0, False, 0)
            Case 1045
                ' Indust_Reception	Reception		Yes Yes 0.11 N     All LED lighting, automatic On/Off from HF presence detector sensors
                Return New ActivityData(False, False, 22 / 200, 9, False, False, 1, False, 1)
            Case 1046
                ' Indust_Store	Storage Yes		Yes	N 0.12375 N     All LED lighting, automatic On/Off from HF presence detector sensors
                Return New ActivityData(True, False, 0.12375, 0, False, False, 0, False, 0)
            Case 1049
                ' Indust_Toilet	Toilet		Yes	 N 0.12375 N     All LED lighting, automatic On/Off from HF presence detector sensors
                Return New ActivityData(False, False, 0.12375, 0, False, False, 1, False, 0)
            Case 1050
                ' Indust_WareStore	Storage and loading		Yes	 Y 0.05 N     All LED lighting, automatic On/Off from HF presence detector sensors
                Return New ActivityData(True, True, 15 / 300, 0, False, False, 2, True, 1) '12l/s/m2, 116l/s/otherwise
            Case 1052
                ' Indust_Office	Office		Yes	 Y 0.1079167 Y     All LED lighting, automatic On/Off from HF presence detector sensors
                Return New ActivityData(True, False, 0.10791667, 0, False, False, 1, True, 1)
            Case 1053
                ' Ware_Circulation	Circulation		No	 Y 0.09428571 N     TBC
                Return New ActivityData(False, True, 33 / 350, 0, False, False, 1, False, 0)
            Case 1054
                ' Ware_FoodPrep	Food Prep		No	 N 0.1240031 N     TBC
                Return New ActivityData(False, False, 0.12400307, 0, False, False, 1, False, 0)
            Case 1055
                ' Ware_EatDrink	Eat/Drink		No	 Y 0.3579661 Y     TBC
                Return New ActivityData(False, True, 0.3579661, 0, False, False, 1, False, 1) 'This is wrong, with no relaxations still just exceeds the limit.
            Case 1056
                ' Ware_Plant	Plant		No	 N 0.1060714 N     TBC
                Return New ActivityData(True, False, 0.10607143, 0, False, False, 0, False, 0)
            Case 1057
                ' Ware_Reception	Reception		No	 Y 0.1128139 Y     TBC
                Return New ActivityData(False, False, 0.11281395, 9, False, False, 1, False, 1)
            Case 1059
                ' Ware_Store	Store		No	 N 0.1037143 N     TBC
                Return New ActivityData(True, False, 0.10371429, 0, False, False, 0, False, 0)
            Case 1060
                ' Ware_Toilet	Toilet		No	 N 0.1037143 N     TBC
                Return New ActivityData(False, False, 0.10371429, 0, False, False, 1, False, 0)
            Case 1063
                ' Ware_WareStore	Storage and loading		No	 Y 0.05 N     TBC
                Return New ActivityData(True, True, 15 / 300, 0, False, False, 2, True, 1) '12l/s/m2, 116l/s/otherwise
            Case 1064
                ' Ware_Changing	Changing		No	 N 0.325 N     TBC
                Return New ActivityData(False, True, 26 / 80, 0, False, False, 0, False, 0)
            Case 1065
                ' Ware_IndProcess	High Bay		No	 N 0.05 N     TBC
                Return New ActivityData(True, True, 0.05, 0, True, False, 2, True, 1) '12l/s/m2, 116l/s/otherwise
            Case 1066
                ' Ware_Office	Office		No	 Y 0.09514286 Y     TBC
                Return New ActivityData(True, False, 0.095142856, 0, False, False, 1, True, 1)
            Case 1067
                ' A1A2_Circulation	Accessible stores / cupboard	Plant No Y 0.1037143 N   PIR and timer, allow 1200 W 	All LED lighting, automatic On/Off from HF presence detector sensors
                Return New ActivityData(False, True, 0.10371429, 0, False, False, 1, False, 0)
            Case 1068
                ' A1A2_FoodPrep	Kitchen food prep	No N 0.108  N All LED lighting, automatic On/Off from HF presence detector sensors
                Return New ActivityData(False, False, 0.108, 0, False, False, 1, False, 0)
            Case 1069
                ' A1A2_EatDrink	Dwelling kitchen/living Room	No Y 0.3305085 Y All LED lighting, automatic On/Off from HF presence detector s  
                Return New ActivityData(False, True, 195 / 590, 10, False, False, 1, False, 1) 'Based on kitchen/living size but uses table 0 578 figures with no relaxations.
            Case 1070
                ' A1A2_Plant	Plant	Plant room No N 0.1060714 N All LED lighting, automatic On/Off from HF presence detector sensors
                Return New ActivityData(True, False, 0.10607143, 0, False, False, 0, False, 0)
            Case 1071
                ' A1A2_Sales	Dwelling kitchen/living Room	No Y 0.116875 Y All LED lighting, automatic On/Off from HF presence detector s  
                Return New ActivityData(False, True, 0.116875, 10, False, False, 1, False, 1)
            Case 1072
                ' A1A2_SalesChill	Dwelling kitchen/living Room	No Y 0.116875 Y All LED lighting, automatic On/Off from HF presence detector s  
                Return New ActivityData(False, True, 0.116875, 10, False, False, 1, False, 1)
            Case 1073
                ' A1A2_SalesElectric	Dwelling kitchen/living Room	No Y 0.116875 Y All LED lighting, automatic On/Off from HF presence detector s  
                Return New ActivityData(False, True, 0.116875, 10, False, False, 1, False, 1)
            Case 1074
                ' A1A2_Store	Accessible stores / cupboard	Luggage and trolley storae No N 0.103 N All LED lighting, automatic On/Off from HF presence detector sensors
                Return New ActivityData(True, False, 0.10371429, 0, False, False, 0, False, 0)
            Case 1077
                ' A1A2_Toilet	Dwelling Toilet	No No 0.1037 No All LED lighting, automatic On/Off from HF presence detector sensors 
                Return New ActivityData(False, False, 0.10371429, 0, False, False, 1, False, 0)
            Case 1078
                ' A1A2_Office	Dwelling Office	No No 0.0951  No All LED lighting, automatic On/Off from HF presence detector sensors 
                Return New ActivityData(True, False, 0.095142856, 0, False, False, 1, True, 1)
            Case 1079
                ' Dwell_DomLounge	Dwelling kitchen/living Room	18 No No 0.01876 No All LED lighting, automatic On/Off from HF presence detector sensors 
                Return New ActivityData(False, False, 0.018756302, 0, False, False, 1, False, 1)
            Case 1080
                ' Dwell_DomBed	Sleeping	1 No No 0.02294 No 0.02294 All LED lighting, automatic On/Off from HF presence detector sensors
                Return New ActivityData(False, False, 0.022938777, 0, False, False, 1, False, 1)
            Case 1081
                ' Dwell_DomDining	Dining	2 No No 0.01692 No All LED lighting, automatic On/Off from HF presence detector sensors 
                Return New ActivityData(False, False, 0.0169163, 0, False, False, 1, False, 0)
            Case 1082
                ' Dwell_DomToilet	Toilet	3 No No 0.02432 No All LED lighting, automatic On/Off from HF presence detector sensors 
                Return New ActivityData(False, False, 0.02431718, 0, False, False, 1, False, 0)
            Case 1083
                ' Dwell_DomKitchen	Kitchen	21 No No 0.0237 No All LED lighting, automatic On/Off from HF presence detector sensors 
                Return New ActivityData(False, False, 0.023703704, 0, False, False, 1, False, 1)
            Case 1084
                ' Dwell_DomCirculation	Dwelling Hall and stairway		No 0.015503876 No All LED lighting, automatic On/Off from HF presence detector sensors 
                Return New ActivityData(False, False, 1.2 / 77.4, 0, False, False, 1, False, 0)
            Case 1085
                ' Dwell_DomBath	Bathroom	57	0.01874	No All LED lighting, automatic On/Off from HF presence detector sensors 
                Return New ActivityData(False, False, 0.018736841, 0, False, False, 1, False, 0)
            Case 1086
                ' Dwell_DomCommonAreas	Commmon areas of dwellings,	Yes	0.019646018	No All LED lighting, automatic On/Off from HF presence detector sensors 
                Return New ActivityData(False, True, 0.019646019, 0, False, False, 1, False, 0)
            ' 66 / 650 = 0.10153846. Hosp_Plant below uses the same fraction rather than the 22 /
            ' 200 of most plant rows.
            Case 1087
                ' Hosp_Store	Storage	Yes	No 0.1015385 No All LED lighting, automatic On/Off from HF presence detector sensors 
                Return New ActivityData(True, False, 66 / 650, 0, False, False, 0, False, 0)
            Case 1088
                ' Hosp_Circulation	Circulation	Yes	Yes 0.1135484 No All LED lighting, automatic On/Off from HF presence detector sensors 
                Return New ActivityData(False, True, 70.4 / 620, 0, False, False, 1, False, 0)
            Case 1089
                ' Hosp_Toilet	Toilet	yes	No 0.1177 No All LED lighting, automatic On/Off from HF presence detector sensors 
                Return New ActivityData(False, False, 0.1177, 0, False, False, 1, False, 0)
            Case 1090
                ' Hosp_Reception	Reception	yes	Y 0.1516667 Y All LED lighting, automatic On/Off from HF presence detector sensors 
                Return New ActivityData(False, False, 91 / 600, 9, False, False, 1, False, 1)
            Case 1093
                ' Hosp_PostMortem	Service	Yes	No 0.05 No All LED lighting, automatic On/Off from HF presence detector sensors
                Return New ActivityData(False, False, 50 / 1000, 0, False, False, 0, False, 1) '500 for Anatomical pathology lab
            Case 1094
                ' Hosp_EatDrink	Dinning Room	Yes	Yes 0.35 Y All LED lighting, automatic On/Off from HF presence detector sensors
                Return New ActivityData(False, True, 350 / 1000, 0, False, False, 1, False, 1)
            Case 1095
                ' Hosp_Foodprep	Kitchen food prep	Yes	No 0.161 No All LED lighting, automatic On/Off from HF presence detector sensors 
                Return New ActivityData(False, False, 0.161, 0, False, False, 1, False, 0)
            Case 1096
                ' Hosp_Plant	Plant	Yes	No 0.1015385 No All LED lighting, automatic On/Off from HF presence detector sensors 
                Return New ActivityData(True, False, 66 / 650, 0, False, False, 0, False, 0)
            Case 1097
                ' Hosp_Physiotherapy	Physiotherapy	No	Yes 0.2 Y All LED lighting, automatic On/Off from HF presence detector sensors 
                Return New ActivityData(False, True, 60 / 300, 0, False, False, 1, False, 1)
            Case 1098
                ' Hosp_Bed	Sleeping	No	Yes 0.1046857 Yes All LED lighting, automatic On/Off from HF presence detector sensors 
                Return New ActivityData(False, False, 0.10468572, 0, False, False, 1, False, 1) 'CIBSE suggest 0.25 max light power density
            Case 1099
                ' Hosp_Laund	Laundry	Yes	No 0.1173333 No All LED lighting, automatic On/Off from HF presence detector sensors
                Return New ActivityData(False, False, 0.11733333, 0, False, False, 1, False, 0)
            Case 1100
                ' Hosp_AECons	Treatment room	No	Yes 0.07 Y All LED lighting, automatic On/Off from HF presence detector sensors
                Return New ActivityData(False, True, 70 / 1000, 0, False, False, 1, False, 1)
            Case 1101
                ' Hosp_Lecture	Lecture/Training	No	Yes 1 Y All LED lighting, automatic On/Off from HF presence detector sensors 
                Return New ActivityData(False, True, 200 / 200, 0, False, False, 1, False, 1)
            Case 1102
                ' Hosp_Hydrotherapy	Hydrotherapy	No	Yes 0.1 Y All LED lighting, automatic On/Off from HF presence detector sensors 
                Return New ActivityData(False, True, 30 / 300, 0, False, False, 1, False, 1)
            Case 1103
                ' Hosp_IndProcess	Day shift	Yes	Y 0.1235246 N All LED lighting, automatic On/Off from HF presence detector sensors 
                Return New ActivityData(True, True, 0.12352459, 0, False, False, 2, True, 1) '150 light for buisness
            Case 1104
                ' Hosp_Lab	Laboratory	Yes	Y 0.08 Y All LED lighting, automatic On/Off from HF presence detector sensors 
                Return New ActivityData(True, False, 80 / 1000, 0, False, False, 1, True, 1)
            Case 1105
                ' Hosp_OpTheatre	Operating Theatre	No	No 0.125 No All LED lighting, automatic On/Off from HF presence detector sens
                Return New ActivityData(False, False, 125 / 1000, 0, False, True, 0, False, 0)
            Case 1106
                ' Hosp_Changing	Changing	No	Y 0.5 N All LED lighting, automatic On/Off from HF presence detector sensors
                Return New ActivityData(False, True, 50 / 100, 0, False, False, 0, False, 0)
            Case 1107
                ' Hosp_ClassRm	Class room	Yes	Y 1 Y All LED lighting, automatic On/Off from HF presence detector sensors 
                Return New ActivityData(True, False, 300 / 300, 0, False, False, 1, True, 1)
            Case 1108
                ' Hosp_Diagnostic	Diagnostic imaging	No	No 0.1 Y All LED lighting, automatic On/Off from HF presence detector sensors 
                Return New ActivityData(False, False, 5 / 50, 0, False, False, 0, False, 1)
            Case 1109
                ' Hosp_Bath	Bath / Shower room	No	No 0.2341163 No All LED lighting, automatic On/Off from HF presence detector sensors 
                Return New ActivityData(False, False, 0.23411629, 0, False, False, 1, False, 0)
            Case 1110
                ' Hosp_Wards	Washroom at the bedline or examination bay	No	Y 0.1751538 Y All LED lighting, automatic On/Off from HF presence detector sensors 
                Return New ActivityData(False, False, 0.17515385, 0, False, False, 1, True, 1)
            Case 1111
                ' Hosp_Office	Office	Yes	Y 0.195 Y All LED lighting, automatic On/Off from HF presence detector sensors 
                Return New ActivityData(True, False, 117 / 600, 0, False, False, 1, True, 1)
            Case 1112
                ' Terminal_Circulation	Circulation		No	N 0.1161111 N All automatic 0 relaxtations strong zone                       96% lighting power on from light sensors. No real time or speed of response controls, no occupancy control or non-addressable lighting
                Return New ActivityData(False, True, 0.116111115, 0, False, False, 1, False, 0)
            Case 1113
                ' Terminal_Plant	Plant	Plant room	No	N 0.11 N All automatic 0 relaxtations strong zone                     96% lighting power on from light sensors. No real time or speed of response controls, no occupancy control or non-addressable lighting
                Return New ActivityData(True, False, 22 / 200, 0, False, False, 0, False, 0)
            Case 1114
                ' Terminal_Reception	Reception		Yes	Y 0.121 Y All automatic 9 relax strong zone                         96% lighting power on from light sensors. No real time or speed of response controls, no occupancy control or non-addressable lighting
                Return New ActivityData(False, False, 48.4 / 400, 9, False, False, 1, False, 1)
            Case 1115
                ' Terminal_Store	Dedicated uniform storage area	Luggage and trolley storae	Yes	N 0.1184615 N All automatic 0 relax strong zone                   96% lighting power on from light sensors. No real time or speed of response controls, no occupancy control or non-addressable lighting
                Return New ActivityData(True, False, 77 / 650, 0, False, False, 0, False, 0)
            Case 1118
                ' Terminal_Toilet	Toilet		Yes	N 0.1188889 N All automatic 0 relax strong zone                      96% lighting power on from light sensors. No real time or speed of response controls, no occupancy control or non-addressable lighting
                Return New ActivityData(False, False, 0.11888889, 0, False, False, 1, False, 0)
            Case 1119
                ' Terminal_WaitRm	Waiting area		No	Y 0.1846154 Y All automatic 0 relax strong zone                       96% lighting power on from light sensors. No real time or speed of response controls, no occupancy control or non-addressable lighting
                Return New ActivityData(False, True, 72 / 390, 0, False, False, 1, False, 1)
            Case 1120
                ' Terminal_Lounges	Lounges and circulation spaces		No	Y 0.2049319  Y All automatic 0 relax strong zone                    96% lighting power on from light sensors. No real time or speed of response controls, no occupancy control or non-addressable lighting
                Return New ActivityData(False, True, 0.20493197, 0, False, False, 1, False, 1)
            Case 1121
                ' Terminal_FoodPrep	Kitchen/cooking spaces		No	N 0.1184615 N All automatic 0 relax strong zone                  96% lighting power on from light sensors. No real time or speed of response controls, no occupancy control or non-addressable lighting
                Return New ActivityData(False, False, 0.118461534, 0, False, False, 1, False, 0)
            Case 1122
                ' Terminal_EatDrink	Kitchen/cooking spaces		No	Y 0.2142857 Y All automatic 0 relax strong zone                     96% lighting power on from light sensors. No real time or speed of response controls, no occupancy control or non-addressable lighting
                Return New ActivityData(False, True, 60 / 280, 0, False, False, 1, False, 1)
            Case 1123
                ' Terminals_Office	text	text	text	TBC TBC  TBC TBC  96% lighting power on from light sensors. No real time or speed of response controls, no occupancy control or non-addressable lighting
                Return New ActivityData(True, False, 0.12264815, 0, False, False, 1, True, 1)
            Case 1124
                ' Terminals_Checkin	Check in desk area		No	no 0.3414352 No All LED lighting, automatic On/Off from HF presence detector sensors
                Return New ActivityData(False, True, 0.3414352, 0, False, False, 1, False, 0)
            Case 1125
                ' EmgcySvc_Store	Storage	No	Yes 0.121 No All LED lighting, automatic On/Off from HF presence detector sensors
                Return New ActivityData(True, False, 0.121, 0, False, False, 0, False, 0)
            Case 1126
                ' EmgcySvc_Circulation	Circulation	No	Yes 0.121 No All LED lighting, automatic On/Off from HF presence detector sensors
                Return New ActivityData(False, True, 0.121, 0, False, False, 1, False, 0)
            Case 1127
                ' EmgcySvc_Toilet	Toilet	No	No 0.121 No All LED lighting, automatic On/Off from HF presence detector sensors
                Return New ActivityData(False, False, 0.121, 0, False, False, 1, False, 0)
            Case 1128
                ' EmgcySvc_Reception	Reception	Yes	Yes 0.1201852 Yes All LED lighting, automatic On/Off from HF presence detector sensors
                Return New ActivityData(False, False, 0.12018518, 9, False, False, 1, False, 1)
            Case 1129
                ' EmgcySvc_Changing	Washroom at the bedline or examination bay	No	No 0.13 No All LED lighting, automatic On/Off from HF presence detector sensors
                Return New ActivityData(False, True, 13 / 100, 0, False, False, 0, False, 0)
            Case 1130
                ' EmgcySvc_FoodPrep	Catering	Yes	No 0.2153390 No All LED lighting, automatic On/Off from HF presence detector sensors 
                Return New ActivityData(False, False, 0.21533899, 0, False, False, 1, False, 0)
            Case 1131
                ' EmgcySvc_DrySptHall	DrySportsHall	Yes	Yes 0.05 Y All LED lighting, automatic On/Off from HF presence detector sensors
                Return New ActivityData(False, True, 15 / 300, 0, False, False, 2, True, 1)
            Case 1132
                ' EmgcySvc_EatDrink	Dinning Room	Yes	Yes 0.412881356 Yes All LED lighting, automatic On/Off from HF presence detector sensors 
                Return New ActivityData(False, True, 0.41288134, 0, False, False, 1, False, 1)
            Case 1133
                ' EmgcySvc_Plant	Plant	Plant room	No	N 0.11 N All LED lighting, automatic On/Off from HF presence detector sensors
                Return New ActivityData(True, False, 22 / 200, 0, False, False, 0, False, 0)
            Case 1134
                ' EmgcySvc_Cell	Cell	No	Yes		No 0.222857143 Yes All LED lighting, automatic On/Off from HF presence detector sensors
                Return New ActivityData(False, False, 0.22285715, 0, False, False, 1, False, 1)
            Case 1135
                ' EmgcySvc_Bed	Sleeping	No	Yes 0.09142857 Yes All LED lighting, automatic On/Off from HF presence detector sensors
                Return New ActivityData(False, False, 6.4 / 70, 0, False, False, 1, False, 1)
            Case 1136
                ' EmgcySvc_Bath	Bath	No	No 0.1660377 No All LED lighting, automatic On/Off from HF presence detector sensors 
                Return New ActivityData(False, False, 17.6 / 106, 0, False, False, 1, False, 0)
            Case 1137
                ' EmgcySvc_FitGym	Gymnasium	Yes	Yes 0.17 Y All LED lighting, automatic On/Off from HF presence detector sensors 
                Return New ActivityData(False, True, 0.17, 0, False, False, 1, False, 1)
            Case 1138
                ' EmgcySvc_Office	Office	Yes Yes 0.12765 Yes All LED lighting, automatic On/Off from HF presence detector sensors
                Return New ActivityData(True, False, 0.12765, 0, False, False, 1, True, 1)
            Case 1145
                ' Misc24Hr_DataCentre	24 hr Service	Plant room No N 0.09625 N All LED lighting, automatic On/Off from HF presence detector sensors
                Return New ActivityData(True, False, 0.09625, 0, False, False, 0, False, 0)
            Case 1146
                ' Misc24Hr_ServerRoom	24 hr Service	Plant room No N 0.09625 N All LED lighting, automatic On/Off from HF presence detector sensors
                Return New ActivityData(True, False, 0.09625, 0, False, False, 0, False, 0)
            Case 1147
                ' LibMusGall_Store	Storage	Yes Y 0.12375 No All LED lighting, automatic On/Off from HF presence detector sensors
                Return New ActivityData(True, False, 0.12375, 0, False, False, 0, False, 0)
            Case 1148
                ' LibMusGall_Circulation	Circulation	Plant No Yes 0.12375 No All LED lighting, automatic On/Off from HF presence detector sensors
                Return New ActivityData(False, True, 0.12375, 0, False, False, 1, False, 0)
            Case 1149
                ' LibMusGall_Toilet	Toilet	Yes No 0.12375 Yes All LED lighting, automatic On/Off from HF presence detector sensors
                Return New ActivityData(False, False, 0.12375, 0, False, False, 1, False, 0)
            Case 1150
                ' LibMusGall_Reception	Reception	No	Y 0.09472222 Y All LED lighting, automatic On/Off from HF presence detector sensors
                Return New ActivityData(False, False, 0.09472222, 9, False, False, 1, False, 1)
            Case 1151
                ' LibMusGall_FoodPrep	Catering	Yes	No 0.176 No All LED lighting, automatic On/Off from HF presence detector sensors
                Return New ActivityData(False, False, 0.176, 0, False, False, 1, False, 0)
            Case 1152
                ' LibMusGall_Lecture	Library space	Yes	Yes 0.15 Y All LED lighting, automatic On/Off from HF presence detector sensors
                Return New ActivityData(False, True, 0.15, 0, False, False, 1, False, 1)
            Case 1153
                ' LibMusGall_Lab	Laboratory	Yes	Y 0.09777778 Y All LED lighting, automatic On/Off from HF presence detector sensors
                Return New ActivityData(True, False, 0.09777778, 0, False, False, 1, True, 1)
            Case 1154
                ' LibMusGall_EatDrink	Dinning Room	Yes	Yes 0.32 Y All LED lighting, automatic On/Off from HF presence detector sensors
                Return New ActivityData(False, True, 96 / 300, 0, False, False, 1, False, 1)
            Case 1155
                ' LibMusGall_Plant	Plant	Plant room	No	N 0.11 N All LED lighting, automatic On/Off from HF presence detector sensors
                Return New ActivityData(True, False, 22 / 200, 0, False, False, 0, False, 0)
            Case 1156
                ' LibMusGall_WkshpSS	Latrine	Yes	Y 0.06222222 Y All LED lighting, automatic On/Off from HF presence detector sensors
                Return New ActivityData(True, False, 28 / 450, 0, False, False, 1, True, 1)
            Case 1157
                ' LibMusGall_DisplayPublic	museum gallery exhibit	Yes	Yes 0.15 Y All LED lighting, automatic On/Off from HF presence detector sensors
                Return New ActivityData(False, True, 0.14970231, 13.2, False, False, 1, False, 1)
            Case 1158
                ' LibMusGall_Office	Office	Yes	Yes 0.125 Y All LED lighting, automatic On/Off from HF presence detector sensors
                Return New ActivityData(True, False, 0.09866667, 0, False, False, 1, True, 1)
            Case 1159
                ' DayCtr_Store	Storage	Yes	Yes 0.11 No All LED lighting, automatic On/Off from HF presence detector sensors
                Return New ActivityData(True, False, 22 / 200, 0, False, False, 0, False, 0)
            Case 1160
                ' DayCtr_Circulation	Circulation	Plant room	No Yes 0.11 No All LED lighting, automatic On/Off from HF presence detector sensors
                Return New ActivityData(False, True, 22 / 200, 0, False, False, 1, False, 0)
            Case 1161
                ' DayCtr_Toilet	Toilet	Yes No 0.11 No All LED lighting, automatic On/Off from HF presence detector sensors
                Return New ActivityData(False, False, 44 / 400, 0, False, False, 1, False, 0)
            Case 1162
                ' DayCtr_Reception	Reception	No Y 0.1084507 Y All automatic 9 relaxation. Strong Zone targets LED lighting, automatic On/Off from HF presence detector sensors
                Return New ActivityData(False, False, 0.1084507, 9, False, False, 1, False, 1)
            ' 30 / 640 = 0.046875.
            Case 1163
                ' DayCtr_DrySptHall	 Coaching, Changing, Physio Room, Hydro, Warm up	No Yes 0.046875 No All LED lighting, automatic On/Off from HF presence detector sensors
                Return New ActivityData(False, True, 30 / 640, 0, False, False, 2, True, 1)
            Case 1164
                ' DayCtr_FoodPrep	Catering	Yes Yes 0.143 No All LED lighting, automatic On/Off from HF presence detector sensors
                Return New ActivityData(False, False, 0.143, 0, False, False, 1, False, 0)
            Case 1165
                ' DayCtr_EatDrink	Dinning Room	Yes	Yes 0.3 Y All LED lighting, automatic On/Off from HF presence detector sensors
                Return New ActivityData(False, True, 150 / 500, 0, False, False, 1, False, 1)
            Case 1166
                ' DayCtr_Plant	Storage	 Yes	No 0.11 No All LED lighting, automatic On/Off from HF presence detector sensors
                Return New ActivityData(True, False, 22 / 200, 0, False, False, 0, False, 0)
            Case 1167
                ' DayCtr_Changing	Washroom at the bedline or examination bay	No No 0.11375 No All LED lighting, automatic On/Off from HF presence detector sensors
                Return New ActivityData(False, True, 9.1 / 80, 0, False, False, 0, False, 0)
            Case 1168
                ' DayCtr_WkshpSS	Latrine	Yes	Y 0.06416667 Y All LED lighting, automatic On/Off from HF presence detector sensors
                Return New ActivityData(True, False, 0.064166665, 0, False, False, 1, True, 1)
            Case 1169
                ' DayCtr_Lecture	Library space	Yes	Y 0.1690141 N All LED lighting, automatic On/Off from HF presence detector sensors
                Return New ActivityData(False, True, 0.16901408, 0, False, False, 1, False, 1)
            Case 1170
                ' DayCtr_Office	Office	No	YeY 0.1058803 Y All LED lighting, automatic On/Off from HF presence detector sensors
                Return New ActivityData(True, False, 0.10588028, 0, False, False, 1, True, 1)
            Case 1171
                ' PrmHlthCare_Store	Storage	Yes	Yes 0.121 No All LED lighting, automatic On/Off from HF presence detector sensors
                Return New ActivityData(True, False, 0.121, 0, False, False, 0, False, 0)
            Case 1172
                ' PrmHlthCare_Circulation	Circulation			No 0.121 No All LED lighting, automatic On/Off from HF presence detector sensors
                Return New ActivityData(False, True, 0.121, 0, False, False, 1, False, 0)
            Case 1173
                ' PrmHlthCare_Toilet	Toilet	No	Y 0.121 Y All LED lighting, automatic On/Off from HF presence detector sensors
                Return New ActivityData(False, False, 0.121, 0, False, False, 1, False, 0)
            Case 1174
                ' PrmHlthCare_Reception	Reception	No	Yes 0.11 Yes All LED lighting, automatic On/Off from HF presence detector sensors
                Return New ActivityData(False, False, 0.11, 9, False, False, 1, False, 1)
            Case 1175
                ' PrmHlthCare_Plant	Plant	Plant room	No	N 0.11 N All LED lighting, automatic On/Off from HF presence detector sensors
                Return New ActivityData(True, False, 22 / 200, 0, False, False, 0, False, 0)
            Case 1176
                ' PrmHlthCare_Office	Office	Yes	Yes 0.082 Y All LED lighting, automatic On/Off from HF presence detector sensors
                Return New ActivityData(True, False, 0.082, 0, False, False, 1, True, 1)
            Case 1177
                ' Court_Store	Storage	Yes	No 0.12375 No All LED lighting, automatic On/Off from HF presence detector sensors
                Return New ActivityData(True, False, 0.12375, 0, False, False, 0, False, 0)
            Case 1178
                ' Court_Circulation	Circulation	Plant room	No Yes 0.112444444 No All LED lighting, automatic On/Off from HF presence detector sensors
                Return New ActivityData(False, True, 0.112444445, 0, False, False, 1, False, 0)
            Case 1179
                ' Court_Toilet	Toilet	Yes No 0.112444444 Yes All LED lighting, automatic On/Off from HF presence detector sensors
                Return New ActivityData(False, False, 0.112444445, 0, False, False, 1, False, 0)
            Case 1180
                ' Court_Reception	Reception	No	Yes 0.1038889 No All LED lighting, automatic On/Off from HF presence detector sensors
                Return New ActivityData(False, False, 9.35 / 90, 9, False, False, 1, False, 1)
            Case 1181
                ' Court_FoodPrep	Catering	Yes	No 0.1833333 No All LED lighting, automatic On/Off from HF presence detector sensors
                Return New ActivityData(False, False, 110 / 600, 0, False, False, 1, False, 0)
            Case 1182
                ' Court_Lecture	Library space	Yes	Yes 0.1625 Y All automatic 9 relax strong zone                         96% lighting power on from light sensors. No real time or speed of response controls, no occupancy control or non-addressable lighting
                Return New ActivityData(False, True, 65 / 400, 0, False, False, 1, False, 1)
            Case 1183
                ' Court_EatDrink	Dinning Room	Yes	No 0.2577778 No All automatic 9 relax strong zone                  96% lighting power on from light sensors. No real time or speed of response controls, no occupancy control or non-addressable lighting
                Return New ActivityData(False, True, 116 / 450, 0, False, False, 1, False, 1)
            Case 1184
                ' Court_Plant	Plant		No	N 0.11 N All automatic 9 relax strong zone                               96% lighting power on from light sensors. No real time or speed of response controls, no occupancy control or non-addressable lighting
                Return New ActivityData(True, False, 22 / 200, 0, False, False, 0, False, 0)
            Case 1185
                ' Court_Cell		Yes	Y 0.143 N All automatic 9 relax strong zone                                    96% lighting power on from light sensors. No real time or speed of response controls, no occupancy control or non-addressable lighting
                Return New ActivityData(False, False, 14.3 / 100, 0, False, False, 1, False, 1)
            Case 1186
                ' Court_Office	Office		Yes	Y 0.1211620 Y All automatic 9 relax strong zone                         96% lighting power on from light sensors. No real time or speed of response controls, no occupancy control or non-addressable lighting
                Return New ActivityData(True, False, 0.121161975, 0, False, False, 1, True, 1)
            Case 1187
                ' D2_Changing_High	Changing Places	Changing	No	No 0.1258730	No All LED lighting, automatic On/Off from HF presence detector sensors
                Return New ActivityData(False, True, 0.12587301, 0, False, False, 0, False, 0)
            Case 1188
                ' D2_Circulation	Dwelling Hall and stairway	Circulation	No	Yes 0.1008333	No All LED lighting, automatic On/Off from HF presence detector sensors
                Return New ActivityData(False, True, 0.100833334, 0, False, False, 1, False, 0)
            Case 1189
                ' D2_DrySptHall	DrySportsHall	Coaching, Physio Room, Warm up	No	Yes 0.0467105	No All LED lighting, automatic On/Off from HF presence detector sensors
                Return New ActivityData(False, True, 0.046710525, 0, False, False, 2, True, 1)
            Case 1190
                ' D2_EatDrink	Dwelling kitchen/living Room	Eat/Drink	Yes	Yes	0.2183051	Yes	All LED lighting, automatic On/Off from HF presence detector sensors
                Return New ActivityData(False, True, 0.21830508, 0, False, False, 1, False, 1) 'no relaxations
            Case 1191
                ' D2_FitStud	Ancillary (Fitness studio)	Ancillary	Yes	Yes 0.1322222	Yes	All LED lighting, automatic On/Off from HF presence detector sensors
                Return New ActivityData(False, True, 0.13222222, 0, False, False, 1, False, 1)
            Case 1192
                ' D2_FitGym	Gymnasium	Yes	Yes 0.17	Yes	All LED lighting, automatic On/Off from HF presence detector sensors
                Return New ActivityData(False, True, 0.17, 0, False, False, 1, False, 1) 'no relaxations
            Case 1193
                ' D2_FoodPrep	Catering	Kitchen food prep	Yes	No 0.1305085	No	All LED lighting, automatic On/Off from HF presence detector sensors
                Return New ActivityData(False, False, 77 / 590, 0, False, False, 1, False, 0)
            Case 1194
                ' D2_Lecture	Lecture/Training	Ancillary	Yes	Yes 0.1750000	Yes	All LED lighting, automatic On/Off from HF presence detector sensors
                Return New ActivityData(False, True, 105 / 600, 0, False, False, 1, False, 1)
            ' 290 / 850 = 0.34117647.
            Case 1195
                ' D2_Auditoria	Theatre	studio	Yes	Yes 0.3411765	Yes	All LED lighting, automatic On/Off from HF presence detector sensors
                Return New ActivityData(False, True, 290 / 850, 0, False, False, 0, False, 1)
            ' 675 / 3000 = 0.225.
            Case 1196
                ' D2_IceRink	 Recreation, Gym	No	Yes 0.2250000	Yes	All LED lighting, automatic On/Off from HF presence detector sensors
                Return New ActivityData(False, True, 675 / 3000, 0, False, False, 0, False, 1)
            Case 1197
                ' D2_Laund	Laundry	Yes	No 0.0962500	No	All LED lighting, automatic On/Off from HF presence detector sensors
                Return New ActivityData(False, False, 77 / 800, 0, False, False, 1, False, 0)
            Case 1198
                ' D2_Stage	Stage	No	Yes 0.0494118	No	All LED lighting, automatic On/Off from HF presence detector sensors
                Return New ActivityData(False, True, 21 / 425, 0, False, False, 0, False, 0)
            Case 1199
                ' D2_Plant	Plant	Plant room	No	N 0.11	No	All LED lighting, automatic On/Off from HF presence detector sensors
                Return New ActivityData(True, False, 22 / 200, 0, False, False, 0, False, 0)
            Case 1200
                ' D2_CirculationPub	Ancillary	Plant No Yes 0.2411765	No	All LED lighting, automatic On/Off from HF presence detector sensors
                Return New ActivityData(False, True, 123 / 510, 0, False, False, 1, False, 0)
            Case 1201
                ' D2_Reception	Reception	no	Yes 0.1255833	No	All LED lighting, automatic On/Off from HF presence detector sensors
                Return New ActivityData(False, False, 0.12558334, 9, False, False, 1, False, 1)
            Case 1202
                ' D2_Sales	Ancillary	Yes	Yes 0.1022535	Yes	All LED lighting, automatic On/Off from HF presence detector sensors
                Return New ActivityData(False, True, 72.6 / 710, 10, False, False, 1, False, 1)
            Case 1203
                ' D2_Store	Ancillary	Yes	No 0.11	No	All LED lighting, automatic On/Off from HF presence detector sensors
                Return New ActivityData(True, False, 22 / 200, 0, False, False, 1, False, 0)
            Case 1204
                ' D2_Swim	Recreation, Gym	Ancillary	No	Yes 0.1630534	Yes	All LED lighting, automatic On/Off from HF presence detector sensors
                Return New ActivityData(False, True, 0.16305341, 0, False, False, 1, False, 1)
            Case 1205
                ' D2_Toilet	Ancillary	Yes	No 0.1008333	No	All LED lighting, automatic On/Off from HF presence detector sensors
                Return New ActivityData(False, False, 0.100833334, 0, False, False, 1, False, 0)
            Case 1206
                ' D2_WkshpSS	Latrine	Yes	Y 0.0670833	Y	All LED lighting, automatic On/Off from HF presence detector sensors
                Return New ActivityData(True, False, 0.06708334, 0, False, False, 1, True, 1) '125 for laundry
            Case 1207
                ' D2_Office	Office	Reception	Yes	Y 0.1164718	Y	All LED lighting, automatic On/Off from HF presence detector sensors
                Return New ActivityData(True, False, 0.116471834, 0, False, False, 1, True, 1)
            Case 1208
                ' D1_Edu_Changing	Changing Places	Changing	No	No 0.1413869	No	All LED lighting, automatic On/Off from HF presence detector sensors
                Return New ActivityData(False, True, 0.14138687, 0, False, False, 0, False, 0)
            Case 1209
                ' D1_Edu_Circulation	Dwelling Hall and stairway	Circulation	No	Yes 0.11	No	All LED lighting, automatic On/Off from HF presence detector sensors
                Return New ActivityData(False, True, 22 / 200, 0, False, False, 1, False, 0)
            Case 1210
                ' D1_Edu_DrySptHall	DrySportsHall	Coaching, Physio Room, Warm up	No	Yes 0.0527244	No	All LED lighting, automatic On/Off from HF presence detector sensors
                Return New ActivityData(False, True, 0.052724358, 0, False, False, 2, True, 1)
            Case 1211
                ' D1_Edu_EatDrink	Dwelling kitchen/living Room	Eat/Drink	No	Yes 0.2	No	All LED lighting, automatic On/Off from HF presence detector sensors
                Return New ActivityData(False, True, 68 / 340, 0, False, False, 1, False, 1)
            Case 1212
                ' D1_Edu_FoodPrep	Catering	Kitchen food prep	No	No 0.1815	No	All LED lighting, automatic On/Off from HF presence detector sensors
                Return New ActivityData(False, False, 0.1815, 0, False, False, 1, False, 0)
            Case 1213
                ' D1_Edu_Lecture	Lecture/Training	Ancillary	Yes	Yes 0.2183099	Yes	All LED lighting, automatic On/Off from HF presence detector sensors
                Return New ActivityData(True, True, 0.21830986, 0, False, False, 1, False, 1)
            Case 1214
                ' D1_Edu_HighDensIT	Laboratory	Yes	Y 0.2183099		All LED lighting, automatic On/Off from HF presence detector sensors
                Return New ActivityData(True, False, 0.21830986, 0, False, False, 1, True, 1)
            Case 1215
                ' D1_Edu_Lab	Laboratory	Yes	Y 0.2098592	Y	All LED lighting, automatic On/Off from HF presence detector sensors
                Return New ActivityData(True, False, 0.20985915, 0, False, False, 1, True, 1)
            Case 1216
                ' D1_Edu_Plant	Plant	Plant room	Yes	N 0.11	N	All LED lighting, automatic On/Off from HF presence detector sensors
                Return New ActivityData(True, False, 22 / 200, 0, False, False, 0, False, 0)
            Case 1217
                ' D1_Edu_Reception	Reception	no	Yes 0.1155	Yes	All LED lighting, automatic On/Off from HF presence detector sensors
                Return New ActivityData(False, False, 0.1155, 9, False, False, 1, False, 1)
            Case 1218
                ' D1_Edu_Store	Storage	Yes	Yes 0.121	No	All LED lighting, automatic On/Off from HF presence detector sensors
                Return New ActivityData(True, False, 0.121, 0, False, False, 0, False, 0)
            Case 1219
                ' D1_Edu_Swim	Recreation, Gym	Ancillary	No	Yes 0.1457796	Yes	All LED lighting, automatic On/Off from HF presence detector sensors
                Return New ActivityData(False, True, 0.14577956, 0, False, False, 1, False, 1)
            Case 1220
                ' D1_Edu_Toilet	Ancillary	Yes	No 0.11	No	All LED lighting, automatic On/Off from HF presence detector sensors
                Return New ActivityData(False, False, 44 / 400, 0, False, False, 1, False, 0)
            Case 1221
                ' D1_Edu_WkshpSS	Latrine	Yes	Y 0.0632593	Y	All LED lighting, automatic On/Off from HF presence detector sensors
                Return New ActivityData(True, False, 0.06325926, 0, False, False, 1, True, 1)
            Case 1222
                ' D1_Edu_Teaching	Electical Room	Teaching	No	No 0.5523239	No	All LED lighting, automatic On/Off from HF presence detector sensors
                Return New ActivityData(True, False, 0.55232394, 0, False, False, 1, True, 1)
            Case 1223
                ' D1_Edu_Office	Office	Reception	Yes	TBC TBC  TBC TBC  TBC TBC  TBC TBC  TBC TBC  TBC TBC  TBC TBC  TBC TBC                                            TBC TBC  TBC TBC 
                Return New ActivityData(True, False, 0.103, 0, False, False, 1, True, 1)
            Case 1224
                ' Prison_Cell	Prison Cell	No	Y 0.1898413 N All LED lighting, automatic On/Off from HF presence detector sensors
                Return New ActivityData(False, False, 0.18984127, 0, False, False, 1, False, 1)
            Case 1225
                ' Prison_Store	Storage	Luggage and trolley storage	Yes	No 0.1258303 No All LED lighting, automatic On/Off from HF presence detector sensors
                Return New ActivityData(True, False, 0.12583026, 0, False, False, 0, False, 0)
            Case 1226
                ' Prison_Circulation	Circulation	Plant room	Yes	N 0.1136531 N All LED lighting, automatic On/Off from HF presence detector sensors
                Return New ActivityData(False, True, 0.11365314, 0, False, False, 1, False, 0)
            Case 1227
                ' Prison_Toilet	Toilet	No	Yes 0.1136531 Yes All LED lighting, automatic On/Off from HF presence detector sensors
                Return New ActivityData(False, False, 0.11365314, 0, False, False, 1, False, 0)
            Case 1228
                ' Prison_Reception	Reception			Yes	Yes 0.121	 Yes All LED lighting, automatic On/Off from HF presence detector sensors
                Return New ActivityData(False, False, 0.121, 9, False, False, 1, False, 1)
            Case 1229
                ' Prison_DrySptHall	DrySportsHall	Yes	Yes 0.05	Yes	All LED lighting, automatic On/Off from HF presence detector sensors
                Return New ActivityData(False, True, 0.05, 0, False, False, 2, True, 1)
            Case 1230
                ' Prison_Changing	Washroom at the bedline or examination bay	Changing	No	N 0.13 No All LED lighting, automatic On/Off from HF presence detector sensors
                Return New ActivityData(False, True, 0.13, 0, False, False, 0, False, 0) 'Showers Domestic
            Case 1231
                ' Prison_Lecture	Library space	Yes	Yes 0.1830986 Yes All LED lighting, automatic On/Off from HF presence detector sensors
                Return New ActivityData(True, True, 130 / 710, 0, False, False, 1, False, 1)
            Case 1232
                ' Prison_EatDrink	Dinning Room	Yes	Yes 0.1406061	Y All LED lighting, automatic On/Off from HF presence detector sensors
                Return New ActivityData(False, True, 0.14060606, 0, False, False, 1, False, 1)
            Case 1233
                ' Prison_Bath	Restroom	Yes	No  0.2084848 No All LED lighting, automatic On/Off from HF presence detector sensors
                Return New ActivityData(False, False, 68.8 / 330, 0, False, False, 1, False, 0)
            Case 1234
                ' Prison_Plant	Plant	 Plant room	Yes	N 0.11 N All automatic 0 relaxtations strong zone                     96% lighting power on from light sensors. No real time or speed of response controls, no occupancy control or non-addressable lighting
                Return New ActivityData(True, False, 22 / 200, 0, False, False, 0, False, 0)
            Case 1235
                ' Prison_WkshpSS	Latrine	Yes	Y 0.048125 Y All automatic 0 relaxtations strong zone                          96% lighting power on from light sensors. No real time or speed of response controls, no occupancy control or non-addressable lighting
                Return New ActivityData(True, False, 0.048125, 0, False, False, 1, True, 1)
            ' The fifth argument is True, like Ware_IndProcess. The ratio 0.01375 is far below
            ' that row's 0.05.
            Case 1236
                ' Prison_IndProcess	industrial Process	text	text	Yes Y 0.01375000 Y All automatic 0 relaxtations strong zone                96% lighting power on from light sensors. No real time or speed of response controls, no occupancy control or non-addressable lighting
                Return New ActivityData(True, True, 0.01375, 0, True, False, 2, True, 1)
            Case 1237
                ' Prison_Laund	Laundry		Yes	No 0.0855556 No All automatic 0 relaxtations strong zone                 96% lighting power on from light sensors. No real time or speed of response controls, no occupancy control or non-addressable lighting
                Return New ActivityData(False, False, 0.08555555, 0, False, False, 1, False, 0)
            Case 1238
                ' Prison_FitGym	Recreation, Gym	Yes	Yes 0.17	Yes All automatic 9 relax strong zone                              96% lighting power on from light sensors. No real time or speed of response controls, no occupancy control or non-addressable lighting
                Return New ActivityData(False, True, 0.17, 0, False, False, 1, False, 1)
            Case 1239
                ' Prison_ClassRm	Class room	Yes	Yes 0.1830986 Yes All automatic 9 relax strong zone                        96% lighting power on from light sensors. No real time or speed of response controls, no occupancy control or non-addressable lighting
                Return New ActivityData(True, False, 0.1830986, 0, False, False, 1, True, 1)
            Case 1240
                ' Prison_Office	Office	Reception	Yes	Yes 0.0931444	Yes All automatic 9 relax strong zone                             96% lighting power on from light sensors. No real time or speed of response controls, no occupancy control or non-addressable lighting
                Return New ActivityData(True, False, 0.09314445, 0, False, False, 1, True, 1)
            Case 1241
                ' Prison_FoodPrep	Catering	Yes	Yes 0.1111111	Yes All automatic 0 relaxtations strong zone                                96% lighting power on from light sensors. No real time or speed of response controls, no occupancy control or non-addressable lighting
                Return New ActivityData(False, False, 40 / 360, 0, False, False, 1, False, 0)
            Case 1242
                ' C2_Schools_Changing	Changing Places	Changing	No	No 0.1413869	No All automatic 0 relaxations strong zone                  96% lighting power on from light sensors. No real time or speed of response controls, no occupancy control or non-addressable lighting
                Return New ActivityData(False, True, 0.14138687, 0, False, False, 0, False, 0)
            Case 1243
                ' C2_Schools_Circulation	Dwelling Hall and stairway	Circulation	No	No 0.11	No All automatic 0 relaxations strong zone                           96% lighting power on from light sensors. No real time or speed of response controls, no occupancy control or non-addressable lighting
                Return New ActivityData(False, True, 22 / 200, 0, False, False, 1, False, 0)
            Case 1244
                ' C2_Schools_DrySptHall	DrySportsHall	Coaching, Physio Room, Warm up	No	No 0.0527244	No All automatic 0 relaxtations strong zone                            96% lighting power on from light sensors. No real time or speed of response controls, no occupancy control or non-addressable lighting
                Return New ActivityData(False, True, 0.052724358, 0, False, False, 2, True, 1)
            Case 1245
                ' C2_Schools_EatDrink	Dwelling kitchen/living Room	Eat/Drink	No No 0.1622813	No All automatic 0 relaxtations strong zone                           96% lighting power on from light sensors. No real time or speed of response controls, no occupancy control or non-addressable lighting
                Return New ActivityData(False, True, 0.1622813, 0, False, False, 1, False, 1)
            Case 1246
                ' C2_Schools_FoodPrep	Catering	Kitchen food prep	No	No 0.0943009	No	All automatic 0 relaxtations strong zone 96% lighting power on from light sensors. No real time or speed of response controls, no occupancy control or non-addressable lighting
                Return New ActivityData(False, False, 0.094300866, 0, False, False, 1, False, 0)
            Case 1247
                ' C2_Schools_Lecture	Lecture/Training	Ancillary	Yes	Y 0.2183099	Y	All automatic 0 relaxations strong zone 96% lighting power on from light sensors. No real time or speed of response controls, no occupancy control or non-addressable lighting
                Return New ActivityData(True, True, 0.21830986, 0, False, False, 1, False, 1)
            Case 1248
                ' C2_Schools_HighDensIT	Laboratory	Yes	Y 0.2183099	N All automatic 0 relaxations strong zone 96% lighting power on from light sensors. No real time or speed of response controls, no occupancy control or non-addressable lighting
                Return New ActivityData(True, False, 0.21830986, 0, False, False, 1, True, 1)
            Case 1249
                ' C2_Schools_Lab	Laboratory	Yes	Y 0.2098592	Y	All automatic 0 relaxations strong zone 96% lighting power on from light sensors. No real time or speed of response controls, no occupancy control or non-addressable lighting
                Return New ActivityData(True, False, 0.20985915, 0, False, False, 1, True, 1)
            Case 1250
                ' C2_Schools_Plant	Plant	Plant room	Yes	N 0.11	N	All LED lighting, automatic On/Off from HF presence detector sensors
                Return New ActivityData(True, False, 22 / 200, 0, False, False, 0, False, 0)
            Case 1251
                ' C2_Schools_Reception	Reception	no	Yes 0.1155	Yes	All LED lighting, automatic On/Off from HF presence detector sensors
                Return New ActivityData(False, False, 0.1155, 9, False, False, 1, False, 1)
            Case 1252
                ' C2_Schools_Store	Storage	Yes	Yes 0.121	No	All LED lighting, automatic On/Off from HF presence detector sensors
                Return New ActivityData(True, False, 0.121, 0, False, False, 0, False, 0)
            Case 1253
                ' C2_Schools_Swim	Recreation, Gym	Ancillary	No	Yes 0.1457796	Yes	All LED lighting, automatic On/Off from HF presence detector sensors
                Return New ActivityData(False, True, 0.14577956, 0, False, False, 1, False, 1)
            Case 1254
                ' C2_Schools_Toilet	Ancillary	Yes	No 0.11	No	All LED lighting, automatic On/Off from HF presence detector sensors
                Return New ActivityData(False, False, 11 / 100, 0, False, False, 1, False, 0)
            Case 1255
                ' C2_Schools_WkshpSS	Latrine	Yes	Y 0.0632593	Y	All LED lighting, automatic On/Off from HF presence detector sensors
                Return New ActivityData(True, False, 0.06325926, 0, False, False, 1, True, 1)
            Case 1256
                ' C2_Schools_Teaching	Electical Room	Teaching	No	No 0.5523239	No	All LED lighting, automatic On/Off from HF presence detector sensors
                Return New ActivityData(True, False, 0.55232394, 0, False, False, 1, True, 1)
            Case 1257
                ' C2_Schools_Office	Office	Reception	Yes	Yes 0.103	Y	All LED lighting, automatic On/Off from HF presence detector sensors
                Return New ActivityData(True, False, 0.103, 0, False, False, 1, True, 1)
            Case 1258
                ' C2_Schools_Bedroom	Bedroom	70% N  N 0.09630476 N All LED lighting, automatic On/Off from HF presence detector sensors
                Return New ActivityData(False, False, 0.09630476, 0, False, False, 1, False, 1)
            Case 1259
                ' C2_Schools_Bath	Restroom	Yes	No 0.2315789	No	All LED lighting, automatic On/Off from HF presence detector sensors
                Return New ActivityData(False, False, 22 / 95, 0, False, False, 1, False, 0)
            Case 1260
                ' C2_Schools_CommunalArea	Dinning Room	Yes	Yes 0.1141622	Yes	All LED lighting, automatic On/Off from HF presence detector sensors
                Return New ActivityData(False, False, 0.11416216, 0, False, False, 1, False, 0)
            Case 1261
                ' C2_Schools_Laund	Laundry	Yes	No 0.121	No	All LED lighting, automatic On/Off from HF presence detector sensors
                Return New ActivityData(False, False, 0.121, 0, False, False, 1, False, 0)
            Case 1262
                ' C2_Uni_Bath	Restroom	Yes	No 0.2315789	No	All automatic 0 relaxtations strong zone 96% lighting power on from light sensors. No real time or speed of response controls, no occupancy control or non-addressable lighting
                Return New ActivityData(False, False, 22 / 95, 0, False, False, 1, False, 0)
            Case 1263
                ' C2_Uni_Bed	Bedroom	70% N  N 0.1203810	N	All automatic 0 relaxtations strong zone 96% lighting power on from light sensors. No real time or speed of response controls, no occupancy control or non-addressable lighting
                Return New ActivityData(False, False, 0.12038095, 0, False, False, 1, False, 1)
            Case 1264
                ' C2_Uni_Changing	Washroom at the bedline or examination bay	Changing	No	No 0.1338690	No	All automatic 0 relaxations strong zone 96% lighting power on from light sensors. No real time or speed of response controls, no occupancy control or non-addressable lighting
                Return New ActivityData(False, True, 0.13386905, 0, False, False, 0, False, 0)
            Case 1265
                ' C2_Uni_Circulation	Dwelling Hall and stairway	Circulation	No	Yes 0.1064744	No	All automatic 0 relaxations strong zone 96% lighting power on from light sensors. No real time or speed of response controls, no occupancy control or non-addressable lighting
                Return New ActivityData(False, True, 0.10647436, 0, False, False, 1, False, 0)
            Case 1266
                ' Uni_ClassRm	Class room	Yes	Yes 0.2034247	Yes	All automatic 0 relaxations strong zone 96% lighting power on from light sensors. No real time or speed of response controls, no occupancy control or non-addressable lighting
                Return New ActivityData(True, False, 0.20342466, 0, False, False, 1, True, 1)
            Case 1267
                ' C2_Uni_CommunalArea	Dinning Room	Yes	Yes 0.1141622	Yes	All automatic 0 relaxation Strong zone 96% lighting power on from light sensors. No real time or speed of response controls, no occupancy control or non-addressable lighting
                Return New ActivityData(False, False, 0.11416216, 0, False, False, 1, False, 0)
            Case 1268
                ' C2_Uni_DrySptHall	DrySportsHall	Coaching, Physio Room, Warm up	No	Yes 0.0536202	Yes	All automatic 0 relaxtations strong zone 96% lighting power on from light sensors. No real time or speed of response controls, no occupancy control or non-addressable lighting
                Return New ActivityData(False, True, 0.05362022, 0, False, False, 2, True, 1)
            Case 1269
                ' C2_Uni_EatDrink	Dwelling kitchen/living Room	Eat/Drink	No No 0.2062385	No	All automatic 0 relaxtations strong zone 96% lighting power on from light sensors. No real time or speed of response controls, no occupancy control or non-addressable lighting
                Return New ActivityData(False, True, 0.20623854, 0, False, False, 1, False, 1)
            Case 1270
                ' C2_Uni_FitGym	Gymnasium	Yes	Yes 0.1823087	Yes	All automatic 0 relaxtations strong zone 96% lighting power on from light sensors. No real time or speed of response controls, no occupancy control or non-addressable lighting
                Return New ActivityData(False, True, 0.18230875, 0, False, False, 1, False, 1)
            Case 1271
                ' C2_Uni_FoodPrep	Catering	Kitchen food prep	No	No 0.0956096	No	All automatic 0 relaxtations strong zone 96% lighting power on from light sensors. No real time or speed of response controls, no occupancy control or non-addressable lighting
                Return New ActivityData(False, False, 0.09560959, 0, False, False, 1, False, 0)
            Case 1272
                ' C2_Uni_Lecture	Lecture/Training	Ancillary	Yes	Yes 0.2016667	Yes	All automatic 0 relaxations strong zone 96% lighting power on from light sensors. No real time or speed of response controls, no occupancy control or non-addressable lighting
                Return New ActivityData(True, True, 181.5 / 900, 0, False, False, 1, False, 1)
            Case 1273
                ' C2_Uni_HighDensIT	Laboratory	Yes	Y 0.2312500	Y	All automatic 0 relaxations strong zone 96% lighting power on from light sensors. No real time or speed of response controls, no occupancy control or non-addressable lighting
                Return New ActivityData(True, False, 0.23125, 0, False, False, 1, True, 1)
            ' The fifth argument is True, with ratio 0.019318182.
            Case 1274
                ' C2_Uni_IndProcess	Researchlab	Yes	Yes 0.0193182	TBC	All automatic 0 relaxtations strong zone 96% lighting power on from light sensors. No real time or speed of response controls, no occupancy control or non-addressable lighting
                Return New ActivityData(True, True, 0.019318182, 0, True, False, 2, True, 1)
            Case 1275
                ' C2_Uni_Lab	Laboratory	Yes	Y 0.1062500	Y	All automatic 0 relaxations strong zone 96% lighting power on from light sensors. No real time or speed of response controls, no occupancy control or non-addressable lighting
                Return New ActivityData(True, False, 0.10625, 0, False, False, 1, True, 1)
            Case 1276
                ' C2_Uni_Laund	Laundry	Yes	No 0.1052174	No	All automatic 0 relaxtations strong zone 96% lighting power on from light sensors. No real time or speed of response controls, no occupancy control or non-addressable lighting
                Return New ActivityData(False, False, 0.10521739, 0, False, False, 1, False, 0)
            Case 1277
                ' C2_Uni_Plant	Plant	Plant room	Yes	N 0.11	N	All automatic 0 relaxtations strong zone 96% lighting power on from light sensors. No real time or speed of response controls, no occupancy control or non-addressable lighting
                Return New ActivityData(True, False, 22 / 200, 0, False, False, 0, False, 0)
            Case 1278
                ' C2_Uni_Reception	Reception	no	Yes 0.1122	Yes	All automatic 0 relaxtations strong zone 96% lighting power on from light sensors. No real time or speed of response controls, no occupancy control or non-addressable lighting
                Return New ActivityData(False, False, 0.1122, 9, False, False, 1, False, 1)
            Case 1279
                ' C2_Uni_Store	Storage	Yes	Yes 0.1015385	No	All automatic 0 relaxations strong zone 96% lighting power on from light sensors. No real time or speed of response controls, no occupancy control or non-addressable lighting
                Return New ActivityData(True, False, 13.2 / 130 , 0, False, False, 0, False, 0)
            Case 1280
                ' C2_Uni_Swim	Recreation, Gym	Ancillary	No	Yes 0.1807	Yes	All automatic 0 relaxation Strong zone 96% lighting power on from light sensors. No real time or speed of response controls, no occupancy control or non-addressable lighting
                Return New ActivityData(False, True, 0.1806648, 0, False, False, 1, False, 1)
            Case 1281
                ' C2_Uni_Tea	Ancillary	Yes	No 0.1122	No	All automatic 0 relaxtations strong zone 96% lighting power on from light sensors. No real time or speed of response controls, no occupancy control or non-addressable lighting
                Return New ActivityData(False, False, 0.1122, 0, False, False, 1, False, 0)
            Case 1282
                ' C2_Uni_Toilet	Ancillary	Yes	No 0.1064744	No	All automatic 0 relaxtations strong zone 96% lighting power on from light sensors. No real time or speed of response controls, no occupancy control or non-addressable lighting
                Return New ActivityData(False, False, 0.10647436, 0, False, False, 1, False, 0)
            Case 1283
                ' C2_Uni_WkshpSS	School others workshop	Yes	Yes 0.0676136	Yes	All automatic 0 relaxtations strong zone 96% lighting power on from light sensors. No real time or speed of response controls, no occupancy control or non-addressable lighting
                Return New ActivityData(True, False, 0.06761364, 0, False, False, 1, True, 1)
            Case 1284
                ' C2_Uni_Office	Office	Yes	Yes 0.1030000	Yes	All automatic 0 relaxations strong zone 96% lighting power on from light sensors. No real time or speed of response controls, no occupancy control or non-addressable lighting
                Return New ActivityData(True, False, 0.103, 0, False, False, 1, True, 1)
            Case 1288
                ' C1_Bath	Bathroom	MHCLG19 CH3 limit	Yes	No 0.2589	Yes	All automatic 0 relaxations strong zone 96% lighting power on from light sensors. No real time or speed of response controls, no occupancy control or non-addressable lighting
                Return New ActivityData(False, False, 0.25894737, 0, False, False, 1, False, 0)
            ' 85 / 400 = 0.2125.
            Case 1289
                ' Hosp_CirculationPub	Circulation		Yes	 Y 0.2125000	N All automatic 0 relaxations strong zone 96% lighting power on from light sensors. No real time or speed of response controls, no occupancy control or non-addressable lighting
                Return New ActivityData(False, True, 85 / 400, 0, False, False, 1, False, 0)
            Case 1290
                ' CarPark_Circulation	Circulation	Plant room	No	Yes 0.0585667	No	All automatic 0 relaxations strong zone 96% lighting power on from light sensors. No real time or speed of response controls, no occupancy control or non-addressable lighting
                Return New ActivityData(False, True, 0.058566667, 0, False, False, 0, False, 0)
            Case 1291
                ' CarPark_Plant	Plant	Plant room	Yes	N 0.11	N	All automatic 0 relaxations strong zone 96% lighting power on from light sensors. No real time or speed of response controls, no occupancy control or non-addressable lighting
                Return New ActivityData(True, False, 22 / 200, 0, False, False, 0, False, 0)
            Case 1292
                ' CarPark_Toilet	Toilet	Yes	No 0.0605	No	All automatic 0 relaxtations strong zone 96% lighting power on from light sensors. No real time or speed of response controls, no occupancy control or non-addressable lighting
                Return New ActivityData(False, False, 36.3 / 600, 0, False, False, 0, False, 0)
            Case 1293
                ' CarPark_CarPark	Car Park Yes	Yes 0.0053242	No	All automatic 0 relaxtations strong zone 96% lighting power on from light sensors. No real time or speed of response controls, no occupancy control or non-addressable lighting
                Return New ActivityData(False, True, 0.005324242, 0, False, False, 0, False, 0)
            Case 1294
                ' CarPark_Office	Office	Yes	Yes 0.1110000	Yes	All automatic 0 relaxations strong zone 96% lighting power on from light sensors. No real time or speed of response controls, no occupancy control or non-addressable lighting
                Return New ActivityData(True, False, 0.111, 0, False, False, 0, False, 1) 'CIBSE have no relaxations.
            Case 1295
                ' A1A2_CarPark	Car Park	Yes	Yes 0.0042995	Yes	All automatic 0 relaxtations strong zone 96% lighting power on from light sensors. No real time or speed of response controls, no occupancy control or non-addressable lighting
                Return New ActivityData(False, True, 0.004299465, 0, False, False, 0, False, 0)
            Case 1296
                ' B1_CarPark	Car Park	Yes	Yes 0.0058947	Yes	All automatic 0 relaxtations strong zone 96% lighting power on from light sensors. No real time or speed of response controls, no occupancy control or non-addressable lighting
                Return New ActivityData(False, True, 0.005894737, 0, False, False, 0, False, 0)
            Case 1297
                ' A1A2_Display	Exhibition, Display & Shop floor	Yes	Yes 0.04331250	Yes	All automatic 0 relaxtations strong zone 96% lighting power on from light sensors. No real time or speed of response controls, no occupancy control or non-addressable lighting
                Return New ActivityData(False, True, 0.0433125, 22, False, False, 1, False, 0)
            Case 1299
                ' TM33	Fire Pump Room			0.000	No	All automatic 0 relaxtations strong zonyes 100
                Return New ActivityData(False, False, 0, 0, True, False, 0, False, 1)
            Case 1300
                ' IEA 21c	Other non-regulated small power		0.000	No	All automatic 0 relaxtations strong zonyes 100
                Return New ActivityData(False, False, 0, 0, True, False, 0, False, 1)
            Case 1301
                ' Stand_Changing_High	Changing Places	Changing Area	No	No	0.1258730		All LED lighting, automatic On/Off from HF presence detector sensors - HEATLESS
                Return New ActivityData(False, True, 0.12587301, 0, False, False, 0, False, 0)
            Case 1302
                ' Misc24Hr_HeavyPlant	Large equipment	Plant room	No	No	0.09625	No	All LED lighting, automatic On/Off from HF presence detector sensors
                Return New ActivityData(True, False, 0.09625, 0, False, False, 0, False, 0)

            Case 1303
                ' Ware_24x7WareStore	"24x7 Storage areas and loading bays (Exempt from domestic 24h maximum power density (W/mÂ²)"		No	N 0.05	No	TBC
                Return New ActivityData(True, True, 15 / 300, 0, False, False, 2, True, 1)
            Case 1304
                ' Ware_24x7Office	Office		No	Y 0.0951429	No	TBC
                Return New ActivityData(True, False, 0.095142856, 0, False, False, 1, True, 1)
            ' 140.25 / 1200 = 0.116875, the same ratio the A1A2_Sales rows write as a decimal.
            ' These Department Store rows pass 0 as the seventh argument.
            Case 1305
                ' A1A2_DepStoreSales	Department Store Sales		No	Yes 0.1168750	No	TBC
                Return New ActivityData(False, True, 140.25 / 1200, 10, False, False, 0, False, 1)
            Case 1306
                ' A1A2_DepStoreSalesChill	Department Store Sales (Chilled)		No	Yes 0.1168750	No	TBC
                Return New ActivityData(False, True, 140.25 / 1200, 10, False, False, 0, False, 1)
            Case 1307
                ' A1A2_DepStoreSalesElectric	Department Store Sales (Electric)		No	Yes 0.1168750	No	TBC
                Return New ActivityData(False, True, 140.25 / 1200, 10, False, False, 0, False, 1)
            ' Same ratio as the Department Store rows, but the seventh argument is 2, so the
            ' eighth is True.
            Case 1308
                ' A1A2_RetWareSales	Retail Warehouse Sales		No	Yes 0.1168750	Yes	TBC
                Return New ActivityData(False, True, 140.25 / 1200, 10, False, False, 2, True, 1)
            Case 1309
                ' A1A2_RetWareSalesChill	Retail Warehouse Sales (Chilled)		No	Yes 0.1168750	Yes	TBC
                Return New ActivityData(False, True, 140.25 / 1200, 10, False, False, 2, True, 1)
            Case 1310
                ' A1A2_RetWareSalesElectric	Retail Warehouse Sales (Electric)		No	Yes 0.1168750	Yes	"TBC
                '  Fitcell = $CC$159"
                Return New ActivityData(False, True, 140.25 / 1200, 10, False, False, 2, True, 1)
            Case 1311
                ' Misc_24x7Office	Office		Yes	Y 0.0951429	No	TBC
                Return New ActivityData(True, False, 0.095142856, 0, False, False, 1, True, 1)
            Case 1312
                ' Misc_24x7Circulation	Circulation	Plant room	No	Yes 0.0942857		"TBC    GenNumberDict(SOFT) = 1"
                Return New ActivityData(False, True, 33 / 350, 0, False, False, 1, False, 0)
            Case 1313
                ' Misc_24x7Toilet	Toilet				 	TBC    GenNumberDict(SOFT) = 1
                Return New ActivityData(False, False, 0.10371429, 0, False, False, 1, False, 0)
            Case 1314
                ' C1_Bedroom	Bedroom	70%				 	TBC     All LED lighting, automatic On/Off from HF presence detector sensors - HEATLESS
                Return New ActivityData(False, False, 0.05 / 1, 0, False, False, 1, False, 1)
            Case 1315
                ' 24x7_Reception	Reception	Yes            Y	0.1516666666666666666	Yes TBC     All LED lighting, automatic On/Off from HF presence detector sensors - HEATLESS
                Return New ActivityData(False, False, 91 / 600, 9, False, False, 1, False, 1)
            Case 1316
                ' Hosp_Bed_24x7	Sleeping				No	0.1046857		TBC UTB
                Return New ActivityData(False, False, 0.10468572, 0, False, False, 1, False, 1)
            ' Unlisted IDs end here, including the numbering gaps and 1317 to 1320, which exist
            ' only in ActivityLookupv2021. Callers must test for Nothing before reading any field.
            Case Else
                Return Nothing
        End Select

    End Function

    ''' <summary>
    ''' Uses the same IDs as ActivityLookupv4_1d plus 1317 to 1320. For a shared ID, arguments 1, 2
    ''' and 4 to 10 hold the values of arguments 1 to 9 of the v4_1d row. The ratio can differ in
    ''' the last digits, e.g. Court_Office is 0.121161975 there and 0.121161972 here. New in this
    ''' table are the third integer, the eleventh flag, the name string, the thirteenth decimal, two
    ''' whole numbers and a final string.
    ''' </summary>
    Public Function ActivityLookupv2021(ActivityID As Integer) As ActivityData2021

        ' As in the v4_1d lookup, the first matching Case wins, so a repeated ID lower down is
        ' dead.
        Select Case ActivityID

            ' The third argument is 1, 2, 3 or 4, with 4 only on TM33 and IEA 21c. It does not
            ' follow the name prefix. C1_EnsuiteBedroom and C1_FitGym use 2 while other C1 rows
            ' use 1. Ware_Reception uses 2 while the other Ware rows use 3. Misc24Hr_DataCentre
            ' uses 3 and Misc24Hr_ServerRoom uses 2.
            Case 1000
                ' Activity	Key (to allocate area-weighted lighting efficacy to activity types)	Relaxation Food prep & Warehouse when applicable	Relaxation Food prep & Warehouse when applicable	Tailored Maintained Illuminance (lux)	
                Return New ActivityData2021(True, False, 2, 25 / 1000, 0, False, False, 0, False, 0, False, "B1_Store", 0, 100, 200, "DC9CF2087BB6527FCAE325ACC0FAD1D6612DF0A5") 'was not in the blender xl workset.
            ' 0.117333333 is the v4_1d figure 17.6 / 150 written as a decimal. The two lookups
            ' give the same value.
            Case 1001
                ' B1_Circulation
                Return New ActivityData2021(False, True, 2, 0.117333333, 0, False, False, 1, False, 0, False, "B1_Circulation", 0, 100, 100, "8E6A6ECB0EE07A8A44BAEDD6CDB55F240C1F3DAE") 'different from v4.1 due to exclusion of 'nonstymulating' uplighter lamps.
            Case 1002
                ' B1_Toilet
                Return New ActivityData2021(False, False, 2, 0.112444444, 0, False, False, 1, False, 0, False, "B1_Toilet", 0, 200, 200, "F26B23C4738FFFE7ABDD54CF4C28A6E1FABBBA0C") 'different from v4.1 due to exclusion of 'nonstymulating' uplighter lamps.
            Case 1003
                ' B1_Reception
                Return New ActivityData2021(False, False, 2, 0.100833333, 9, False, False, 1, False, 1, False, "B1_Reception", 0, 300, 300, "DC147407C2A7C6349DBE98AD550BA324F198BD04") 'different from v4.1 due to exclusion of 'nonstymulating' uplighter lamps.
            Case 1004
                ' B1_Plant
                Return New ActivityData2021(True, False, 2, 22 / 200, 0, False, False, 0, False, 0, False, "B1_Plant", 0, 200, 200, "E97D8361881B4113102A6965D644425C055E0613")
            Case 1005
                ' B1_Office
                Return New ActivityData2021(True, False, 2, 111 / 1000, 0, False, False, 1, True, 1, False, "B1_Office", 0.12, 300, 500, "73A9CFCFC4A9FC3DF58C9CF2C13077CBF98DDA14") 'different from v4.1 due to exclusion of 'nonstymulating' uplighter lamps.
            ' 0.164848485 equals the v4_1d figure 27.2 / 165.
            Case 1006
                ' B1_Gym
                Return New ActivityData2021(False, True, 2, 0.164848485, 0, False, False, 1, False, 1, False, "B1_Gym", 0, 300, 300, "E58CBF16BDCBF55264695200021A55708247710F")
            Case 1007
                ' B1_Changing
                Return New ActivityData2021(False, True, 2, 10 / 100, 0, False, False, 0, False, 0, False, "B1_Changing", 0.88, 100, 200, "9BF529F4A727345632C7C7E552823CD3CCE4DA1E")
            Case 1008
                ' B1_FoodPrep
                Return New ActivityData2021(False, False, 2, 0.108035714, 0, False, False, 1, False, 0, False, "B1_FoodPrep", 0.12, 500, 500, "B5B3332C293D554AF277C5ADDBA600663E284962") 'different from v4.1 due to exclusion of 'nonstymulating' uplighter lamps.
            Case 1009
                ' B1_EatDrink
                Return New ActivityData2021(False, True, 2, 0.288888889, 0, False, False, 1, False, 1, False, "B1_EatDrink", 0.12, 200, 300, "5E75F5460DFF7B915349189552687ED360128F69") 'different from v4.1 due to exclusion of 'nonstymulating' uplighter lamps.
            Case 1010
                ' B1_WkshpSS
                Return New ActivityData2021(True, True, 3, 15 / 300, 0, False, False, 2, True, 1, True, "B1_WkshpSS", 0.12, 300, 500, "9AB8524613E9C371F1D6C3C1EBDD1757119AC0FD")
            Case 1012
                ' A1A2_Laund
                Return New ActivityData2021(False, False, 2, 0.124666667, 0, False, False, 1, False, 0, False, "A1A2_Laund", 0, 300, 300, "B4BF947FE8C6B3AA86A3B960055E56EC110B35E7") 'different from v4.1 due to exclusion of 'nonstymulating' uplighter lamps.
            Case 1013
                ' C1_Hall
                Return New ActivityData2021(False, True, 1, 0.183333333, 0, False, False, 1, False, 0, False, "C1_Hall", 0, 300, 500, "7D01923E92D4A76A6EBB5D88DBD55B859B822D30") 'different from v4.1 due to exclusion of 'nonstymulating' uplighter lamps.
            Case 1014
                ' C1_EnsuiteBedroom
                Return New ActivityData2021(False, False, 2, 0.094432653, 0, False, False, 1, False, 1, False, "C1_EnsuiteBedroom", 0.7, 100, 100, "0823AC3407269B18EE0B886CE9B3282265ECFE1E") 'different from v4.1 due to exclusion of 'nonstymulating' ensuite battens.
            Case 1015
                ' C1_Changing
                Return New ActivityData2021(False, True, 1, 0.119052632, 0, False, False, 0, False, 0, False, "C1_Changing", 0.88, 100, 200, "F74862F53995EAB1F2423687F7D816AB4458A5C6")
            Case 1016
                ' C1_Circulation
                Return New ActivityData2021(False, True, 1, 0.114723926, 0, False, False, 1, False, 0, False, "C1_Circulation", 0, 100, 100, "379EF8CEDEDD79F68A40E21CBA9EC08CD6669D87") 'different from v4.1 due to exclusion of 'nonstymulating' uplighter lamps.
            Case 1017
                ' C1_FoodPrep
                Return New ActivityData2021(False, False, 1, 0.108035714, 0, False, False, 1, False, 0, False, "C1_FoodPrep", 0.12, 500, 500, "63159DE5AEB99B80F79589075DFB96301CB1AFC6") 'different from v4.1 due to exclusion of 'nonstymulating' uplighter lamps.
            ' 0.187387387 equals the v4_1d figure 104 / 555. The 10 as the fifth argument also
            ' matches that row.
            Case 1018
                ' C1_EatDrink
                Return New ActivityData2021(False, True, 1, 0.187387387, 10, False, False, 1, False, 1, False, "C1_EatDrink", 0.12, 200, 300, "C506E0EA7D31C35C663FE62FC84FDE2E842A9E36") 'different from v4.1 due to exclusion of 'nonstymulating' uplighter lamps.
            Case 1019
                ' C1_FitGym
                Return New ActivityData2021(False, True, 2, 0.140175439, 0, False, False, 1, False, 1, False, "C1_FitGym", 0, 300, 300, "4D1A9DAF1262E6B616C140DF6E9F14EC486DA3DB") 'different from v4.1 due to exclusion of 'nonstymulating' uplighter lamps.
            Case 1020
                ' C1_Laund
                Return New ActivityData2021(False, False, 1, 0.121, 0, False, False, 1, False, 0, False, "C1_Laund", 0, 300, 300, "9992257AD4D48D5938B9BE2497E19FD7BEEEC473") 'different from v4.1 due to exclusion of 'nonstymulating' uplighter lamps.
            Case 1021
                ' C1_Plant
                Return New ActivityData2021(True, False, 1, 22 / 200, 0, False, False, 0, False, 0, False, "C1_Plant", 0, 200, 200, "F71A28427D9363D5729E25C369D7B6A89F35CDD0")
            Case 1022
                ' C1_Reception
                Return New ActivityData2021(False, False, 1, 0.104601227, 9, False, False, 1, False, 1, False, "C1_Reception", 0, 300, 300, "7ED90EE5BE1C65434E68DDE6A313CBF0C44ED855") 'different from v4.1 due to exclusion of 'nonstymulating' uplighter lamps.
            Case 1023
                ' C1_Toilet
                Return New ActivityData2021(False, False, 1, 0.117857143, 0, False, False, 1, False, 0, False, "C1_Toilet", 0, 200, 200, "AF65FADACE08F8E263FA687B8426349894D38F6E") 'different from v4.1 due to exclusion of 'nonstymulating' uplighter lamps.
            Case 1024
                ' C1_Swim
                Return New ActivityData2021(False, True, 1, 0.139541667, 0, False, False, 1, False, 1, False, "C1_Swim", 0, 300, 300, "90608391430D5762736029BB8A781A8CF8C6208E") 'different from v4.1 due to exclusion of 'nonstymulating' uplighter lamps.
            Case 1025
                ' C1_DrySptHall
                Return New ActivityData2021(False, True, 1, 0.04122807, 0, False, False, 2, True, 1, True, "C1_DrySptHall", 0, 300, 300, "00002D6FD5ADAB54990536F4E826BEE2E393DCD3") 'different from v4.1 due to exclusion of 'nonstymulating' uplighter lamps.
            Case 1026
                ' C1_Store
                Return New ActivityData2021(True, False, 1, 22 / 200, 0, False, False, 0, False, 0, False, "C1_Store", 0, 100, 200, "0EC2DAD64F91B81E02A74E8DB4F19B03837782CE")
            Case 1028
                ' C1_Office
                Return New ActivityData2021(True, False, 1, 0.106066667, 0, False, False, 1, True, 1, False, "C1_Office", 0.12, 300, 500, "84418916EFB497DDF7258A6600B7B57AF6900695") 'different from v4.1 due to exclusion of 'nonstymulating' uplighter lamps.
            Case 1029
                ' A345_Circulation
                Return New ActivityData2021(False, True, 2, 0.12763964, 0, False, False, 1, False, 0, False, "A345_Circulation", 0, 100, 100, "95EB702A47F21EC8C00E3F10B3B55938FF2D297F")
            Case 1030
                ' A345_EatDrink
                Return New ActivityData2021(False, True, 2, 0.2, 10, False, False, 1, False, 1, False, "A345_EatDrink", 0.12, 200, 300, "0AEE6D57CA75329DCBF52760256DF7CE3BC0E9F7") 'Different from v4.1 but only valid for exact m2 sizes. This is based on the 2021 regulations which returned a value limit for any size m2 and the same type.
            Case 1031
                ' A345_FoodPrep
                Return New ActivityData2021(False, False, 2, 0.11, 0, False, False, 1, False, 0, False, "A345_FoodPrep", 0.12, 500, 500, "0F039210355794D3B9CA0B8757B98F53BA64584B")
            Case 1032
                ' A345_Store
                Return New ActivityData2021(True, False, 2, 0.12375, 0, False, False, 0, False, 0, False, "A345_Store", 0, 100, 200, "E15DA471290B7BB1ED18B8B64D9DAA15D341F714")
            Case 1033
                ' A345_Stage
                Return New ActivityData2021(False, True, 2, 0.03592437, 0, False, False, 0, False, 0, False, "A345_Stage", 0, 300, 300, "8A7BDAC8723A212439A5197B9643F97A184B5D45")
            Case 1034
                ' A345_Plant
                Return New ActivityData2021(True, False, 2, 22 / 200, 0, False, False, 0, False, 0, False, "A345_Plant", 0, 200, 200, "DDEA31625B9B6CE817830BC5E0E7D1F7925CEF75")
            Case 1036
                ' A345_Toilet
                Return New ActivityData2021(False, False, 2, 0.088404908, 0, False, False, 1, False, 0, False, "A345_Toilet", 0, 200, 200, "35BD9885CEB5B741BFCEBED4CE3136E29640200F")
            Case 1038
                ' A345_Office
                Return New ActivityData2021(True, False, 2, 0.10943662, 0, False, False, 1, True, 1, False, "A345_Office", 0.12, 300, 500, "1C42B28C8D9C19781126EF1CCC81AEEB98DE97F9") 'different from v4.1 due to exclusion of 'nonstymulating' uplighter lamps.
            Case 1039
                ' Indust_Circulation
                Return New ActivityData2021(False, True, 3, 0.12375, 0, False, False, 1, False, 0, True, "Indust_Circulation", 0, 100, 100, "E83BBA05964F8C18ED3D17A947E8C89B489F4DB4") 'different from v4.1 due to exclusion of 'nonstymulating' uplighter lamps.
            Case 1040
                ' Indust_EatDrink
                Return New ActivityData2021(False, True, 3, 0.177777778, 0, False, False, 1, False, 1, True, "Indust_EatDrink", 0.12, 200, 300, "28CBA15B461E27817B28ADC72D4BB0D5731B1B3A")
            Case 1041
                ' Indust_FoodPrep
                Return New ActivityData2021(False, False, 3, 0.212666667, 0, False, False, 1, False, 0, True, "Indust_FoodPrep", 0.12, 500, 500, "5343C1895E0A0C8D99200D4ED9E408CE13ADC325") 'different from v4.1 due to exclusion of 'nonstymulating' uplighter lamps.
            Case 1042
                ' Indust_IndProcess
                Return New ActivityData2021(True, True, 3, 15 / 300, 0, False, False, 2, True, 1, True, "Indust_IndProcess", 0.12, 200, 500, "3C801B0FDC2332C060C5DFE1834F717E638F5611")
            Case 1043
                ' Indust_Lab
                Return New ActivityData2021(True, True, 3, 15 / 300, 0, False, False, 2, True, 1, True, "Indust_Lab", 0.12, 500, 1500, "8231AEECD77913ACCEC9779F2A977287B4DFDF22")
            Case 1044
                ' Indust_Plant
                Return New ActivityData2021(True, False, 3, 22 / 200, 0, False, False, 0, False, 0, True, "Indust_Plant", 0, 200, 200, "FB0DC0ABB69C5781267BBA030103B2B93E57A282")
            Case 1045
                ' Indust_Reception
                Return New ActivityData2021(False, False, 3, 22 / 200, 9, False, False, 1, False, 1, True, "Indust_Reception", 0, 100, 200, "BF5D918DC7A6C563A0A46AB51B3EDF656C364BE4")
            Case 1046
                ' Indust_Store
                Return New ActivityData2021(True, False, 3, 0.12375, 0, False, False, 0, False, 0, True, "Indust_Store", 0, 100, 200, "36A28AE28A90A8B34C22229B00AB3A3947B8EA96")
            Case 1049
                ' Indust_Toilet
                Return New ActivityData2021(False, False, 3, 0.12375, 0, False, False, 1, False, 0, True, "Indust_Toilet", 0, 200, 200, "A5C107E75E2D4F70D152A958BD28D831F85ED955") 'different from v4.1 due to exclusion of 'nonstymulating' uplighter lamps.
            Case 1050
                ' Indust_WareStore
                Return New ActivityData2021(True, True, 3, 15 / 300, 0, False, False, 2, True, 1, True, "Indust_WareStore", 0.12, 100, 300, "9821D33CE1C9D825E74CAC13A0CF597BE3347040") '12l/s/m2, 116l/s/otherwise  addressable as industrial process
            Case 1052
                ' Indust_Office
                Return New ActivityData2021(True, False, 3, 0.107916667, 0, False, False, 1, True, 1, True, "Indust_Office", 0.12, 300, 500, "4D066B678EB557A32503F0A33CEC1868136C7263")
            Case 1053
                ' Ware_Circulation
                Return New ActivityData2021(False, True, 3, 0.094285714, 0, False, False, 1, False, 0, True, "Ware_Circulation", 0, 100, 100, "54FEBC2280896E8C4A45C9B269A15AD1E94E4A7B") 'different from v4.1 due to exclusion of 'nonstymulating' uplighter lamps.
            Case 1054
                ' Ware_FoodPrep
                Return New ActivityData2021(False, False, 3, 0.124003067, 0, False, False, 1, False, 0, True, "Ware_FoodPrep", 0.12, 500, 500, "2C5975EE8928D86649D05C295706BCE28BA44378")
            Case 1055
                ' Ware_EatDrink
                Return New ActivityData2021(False, True, 3, 0.357966102, 0, False, False, 1, False, 1, True, "Ware_EatDrink", 0.12, 200, 300, "6E5CA7A4163629E103E34ABA3AC53B94F335A6E7")
            Case 1056
                ' Ware_Plant
                Return New ActivityData2021(True, False, 3, 0.106071429, 0, False, False, 0, False, 0, True, "Ware_Plant", 0, 200, 200, "D673A3BC4AAE1C96196FA3DBD660FF8593081A88")
            ' Keeps True as the eleventh argument like the other Ware rows, but its third argument
            ' is 2, not 3.
            Case 1057
                ' Ware_Reception
                Return New ActivityData2021(False, False, 2, 0.112813953, 9, False, False, 1, False, 1, True, "Ware_Reception", 0, 100, 200, "C65D07DE73B2043B1C8850F959174818D749FBA0")
            Case 1059
                ' Ware_Store
                Return New ActivityData2021(True, False, 3, 0.103714286, 0, False, False, 0, False, 0, True, "Ware_Store", 0, 100, 200, "B339C4068C8E2C9C7C0A6A6F7BD44FB42AC7AA51") 'different from v4.1 due to exclusion of 'nonstymulating' uplighter lamps.
            Case 1060
                ' Ware_Toilet
                Return New ActivityData2021(False, False, 3, 0.103714286, 0, False, False, 1, False, 0, True, "Ware_Toilet", 0, 200, 200, "2FB10D51922329F8C0D75C3D6026B7DB2715F97E") 'different from v4.1 due to exclusion of 'nonstymulating' uplighter lamps.
            Case 1063
                ' Ware_WareStore
                Return New ActivityData2021(True, True, 3, 15 / 300, 0, False, False, 2, True, 1, True, "Ware_WareStore", 0.12, 100, 300, "9D73E4CB95E46B8B9825F5098EA52A6C52852CE8") '12l/s/m2, 116l/s/otherwise  addressable as industrial process
            Case 1064
                ' Ware_Changing
                Return New ActivityData2021(False, True, 3, 26 / 80, 0, False, False, 0, False, 0, True, "Ware_Changing", 0.88, 100, 200, "837E0729C478FBE124797CF9714A43635C501C9F")
            ' One of three IndProcess rows passing True as the sixth argument, with 0, 0 as the
            ' last two whole numbers. Indust_IndProcess and Hosp_IndProcess pass False there and
            ' carry lux pairs instead.
            Case 1065
                ' Ware_IndProcess
                Return New ActivityData2021(True, True, 3, 0.05, 0, True, False, 2, True, 1, True, "Ware_IndProcess", 0, 0, 0, "3782859DF029E2F9B4FC302E6E331A390BD05817") '12l/s/m2, 116l/s/otherwise
            Case 1066
                ' Ware_Office
                Return New ActivityData2021(True, False, 3, 0.095142857, 0, False, False, 1, True, 1, True, "Ware_Office", 0.12, 300, 500, "57E5FCBBD9BA851B8D954A0410285F615D23F301")
            Case 1067
                ' A1A2_Circulation
                Return New ActivityData2021(False, True, 2, 0.103714286, 0, False, False, 1, False, 0, False, "A1A2_Circulation", 0, 100, 100, "2A40F55512168816998442525213ACDD225D3FC9") 'different from v4.1 due to exclusion of 'nonstymulating' uplighter lamps.
            Case 1068
                ' A1A2_FoodPrep
                Return New ActivityData2021(False, False, 2, 0.108, 0, False, False, 1, False, 0, False, "A1A2_FoodPrep", 0.12, 500, 500, "699D8FEE506B1D5DC92167EFCD622D13E41138A0") 'different from v4.1 due to exclusion of 'nonstymulating' uplighter lamps.
            ' 195 / 590 in v4_1d gives the 0.330508475 used here.
            Case 1069
                ' A1A2_EatDrink
                Return New ActivityData2021(False, True, 2, 0.330508475, 10, False, False, 1, False, 1, False, "A1A2_EatDrink", 0.12, 200, 300, "55474D3406ED7EB7B4B3B15877041E37EA1FB01D") 'different from v4.1 due to exclusion of 'nonstymulating' uplighter lamps.  "Max. corrected illuminance â†’ do not relaxed by more than 300 Lux"
            Case 1070
                ' A1A2_Plant
                Return New ActivityData2021(True, False, 2, 0.106071429, 0, False, False, 0, False, 0, False, "A1A2_Plant", 0, 200, 200, "12BA2E26848816023CDB99816F135BCFC22C8671")
            Case 1071
                ' A1A2_Sales
                Return New ActivityData2021(False, True, 2, 0.116875, 10, False, False, 1, False, 1, False, "A1A2_Sales", 0, 300, 500, "A7CF7146782C172639D337A60447923AB365C59C") 'different in 4.1 because parts were addressed as communal areas.
            Case 1072
                ' A1A2_SalesChill
                Return New ActivityData2021(False, True, 2, 0.116875, 10, False, False, 1, False, 1, False, "A1A2_SalesChill", 0, 300, 500, "3044715ECA92B0819E6BC75B5D78E641A9F171A8") 'different in 4.1 because parts were addressed as communal areas.
            Case 1073
                ' A1A2_SalesElectric
                Return New ActivityData2021(False, True, 2, 0.116875, 10, False, False, 1, False, 1, False, "A1A2_SalesElectric", 0, 300, 500, "F0A0E463AA316B4361770DDAB5AA55B6B18F48E0") 'different in 4.1 because parts were addressed as communal areas.
            Case 1074
                ' A1A2_Store
                Return New ActivityData2021(True, False, 2, 0.103714286, 0, False, False, 0, False, 0, False, "A1A2_Store", 0, 100, 200, "F0E18A8508CFF614F5E9A1019F7793EEE8522B56") 'different from v4.1 due to exclusion of 'nonstymulating' uplighter lamps.
            Case 1077
                ' A1A2_Toilet
                Return New ActivityData2021(False, False, 2, 0.103714286, 0, False, False, 1, False, 0, False, "A1A2_Toilet", 0, 200, 200, "CE3FC2010B3A4EFD5E75CFA19F14F1A62C34AD47") 'different from v4.1 due to exclusion of 'nonstymulating' uplighter lamps.
            Case 1078
                ' A1A2_Office
                Return New ActivityData2021(True, False, 2, 0.095142857, 0, False, False, 1, True, 1, False, "A1A2_Office", 0.12, 300, 500, "83C2B02815DFC18E4EB25CAE9D7A840E90B7445A") 'different from v4.1 due to exclusion of 'nonstymulating' uplighter lamps.
            ' The Dwell rows 1079 to 1086 carry ratios between 0.0155 and 0.0243, roughly a fifth
            ' of the 0.11 used on most non-dwelling rows. Their last two whole numbers also start
            ' as low as 50.
            Case 1079
                ' Dwell_DomLounge
                Return New ActivityData2021(False, False, 1, 0.018756303, 0, False, False, 1, False, 1, False, "Dwell_DomLounge", 0.12, 50, 300, "432B73D3063A1BB447E0B923709E49BAEC6336AF") 'different from v4.1 due to exclusion of 'nonstymulating' ensuite battens.
            Case 1080
                ' Dwell_DomBed
                Return New ActivityData2021(False, False, 1, 0.022938776, 0, False, False, 1, False, 1, False, "Dwell_DomBed", 0.12, 100, 100, "89B54DC67DCC6006AC1AA86C7ABCA18B5E50EDE3") 'different from v4.1 due to exclusion of 'nonstymulating' ensuite battens.
            Case 1081
                ' Dwell_DomDining
                Return New ActivityData2021(False, False, 1, 0.0169163, 0, False, False, 1, False, 0, False, "Dwell_DomDining", 0.12, 50, 50, "21A66FBCDFE3E4C8BAA9DCE04285431D27A18F37") 'different from v4.1 due to exclusion of 'nonstymulating' uplighter lamps.
            ' 1113 is not a valid line number here.
            Case 1082
                ' Dwell_DomToilet
                Return New ActivityData2021(False, False, 1, 0.024317181, 0, False, False, 1, False, 0, False, "Dwell_DomToilet", 0.12, 100, 100, "21665EC8CA585027C83A24CE6C410D5479150EF3") 'different from v4.1 due to exclusion of 'nonstymulating' uplighter lamps.
            Case 1083
                ' Dwell_DomKitchen
                Return New ActivityData2021(False, False, 1, 0.023703704, 0, False, False, 1, False, 1, False, "Dwell_DomKitchen", 0.12, 150, 300, "346D4E6A2C4C55AB39AC2C67BCC405D51C689E21") 'different from v4.1 due to exclusion of 'nonstymulating' uplighter lamps.
            Case 1084
                ' Dwell_DomCirculation
                Return New ActivityData2021(False, False, 1, 0.015503876, 0, False, False, 1, False, 0, False, "Dwell_DomCirculation", 0.12, 100, 100, "7F86BC0FDC6A081888C79E5B4236FE67A1A59B7D") 'different from v4.1 due to exclusion of 'nonstymulating' uplighter lamps.
            Case 1085
                ' Dwell_DomBath
                Return New ActivityData2021(False, False, 1, 0.018736842, 0, False, False, 1, False, 0, False, "Dwell_DomBath", 0.12, 150, 150, "8D15BF40360BB2D07841FC72550093FF8863E6CB") 'different from v4.1 due to exclusion of 'nonstymulating' uplighter lamps.
            Case 1086
                ' Dwell_DomCommonAreas
                Return New ActivityData2021(False, True, 1, 0.019646018, 0, False, False, 1, False, 0, False, "Dwell_DomCommonAreas", 0, 100, 100, "6B12B58B43737CAD39FE8ED8FE2132B779C9710B") 'different from v4.1 due to exclusion of 'nonstymulating' uplighter lamps.
            Case 1087
                ' Hosp_Store
                Return New ActivityData2021(True, False, 2, 0.101538462, 0, False, False, 0, False, 0, False, "Hosp_Store", 0, 100, 200, "4A836C7AA87FD59DB5AFF9159DEF0F81AA2494C9") 'different from v4.1 due to exclusion of 'nonstymulating' uplighter lamps.
            Case 1088
                ' Hosp_Circulation
                Return New ActivityData2021(False, True, 2, 0.113548387, 0, False, False, 1, False, 0, False, "Hosp_Circulation", 0, 100, 200, "60A5F3DD2C057CCBC7943F2261571DFA2E67D302") 'different from v4.1 due to exclusion of 'nonstymulating' uplighter lamps.
            Case 1089
                ' Hosp_Toilet
                Return New ActivityData2021(False, False, 2, 0.1177, 0, False, False, 1, False, 0, False, "Hosp_Toilet", 0, 200, 200, "F5BEA64102FD7A28D896EC3F55BB525616849BE2") 'different from v4.1 due to exclusion of 'nonstymulating' uplighter lamps.
            Case 1090
                ' Hosp_Reception
                Return New ActivityData2021(False, False, 2, 0.151666667, 9, False, False, 1, False, 1, False, "Hosp_Reception", 0, 200, 200, "51DBDAB49694D58E3B755674A7F60BABF36B0B2B") 'different from v4.1 due to exclusion of 'nonstymulating' uplighter lamps.
            ' At 500 and 5000, the fourteenth and fifteenth values form the widest pair in the
            ' table.
            Case 1093
                ' Hosp_PostMortem
                Return New ActivityData2021(False, False, 2, 50 / 1000, 0, False, False, 0, False, 1, False, "Hosp_PostMortem", 0.12, 500, 5000, "CE0F145B6667E645F1305E87C120C25AF0E5865F") 'different from v4.1 due to exclusion of 'nonstymulating' uplighter lamps.
            Case 1094
                ' Hosp_EatDrink
                Return New ActivityData2021(False, True, 2, 350 / 1000, 0, False, False, 1, False, 1, False, "Hosp_EatDrink", 0.12, 200, 300, "92B561E390F2B69D642D6355B5FB7E1BA96C0D93") 'different from v4.1 due to exclusion of 'nonstymulating' uplighter lamps.
            Case 1095
                ' Hosp_FoodPrep
                Return New ActivityData2021(False, False, 2, 161 / 1000, 0, False, False, 1, False, 0, False, "Hosp_FoodPrep", 0.12, 500, 500, "DAF722122ACC6F2C240601170C7B3A5520FD7815")
            Case 1096
                ' Hosp_Plant
                Return New ActivityData2021(True, False, 2, 0.101538462, 0, False, False, 0, False, 0, False, "Hosp_Plant", 0, 200, 200, "F8AAAE8DF9A898836AE2D464E1D3237930091803") 'different from v4.1 due to exclusion of 'nonstymulating' uplighter lamps.
            Case 1097
                ' Hosp_Physiotherapy
                Return New ActivityData2021(False, True, 2, 60 / 300, 0, False, False, 1, False, 1, False, "Hosp_Physiotherapy", 0, 300, 300, "FFB96D7DFA6F465FFCD40236C9530E66C28D72D2") 'different from v4.1 due to exclusion of 'nonstymulating' uplighter lamps.
            Case 1098
                ' Hosp_Bed
                Return New ActivityData2021(False, False, 2, 0.104685714, 0, False, False, 1, False, 1, False, "Hosp_Bed", 0.7, 100, 300, "11FD778F642DA060CF9E3BD252CE00A4D44079CB") 'different from v4.1 due to exclusion of 'nonstymulating' ensuite battens.
            Case 1099
                ' Hosp_Laund
                Return New ActivityData2021(False, False, 2, 0.117333333, 0, False, False, 1, False, 0, False, "Hosp_Laund", 0, 300, 300, "1247CD9A45902987666CC0CEC2D5B129C873D32A") 'different from v4.1 due to exclusion of 'nonstymulating' uplighter lamps.
            Case 1100
                ' Hosp_AECons
                Return New ActivityData2021(False, True, 2, 70 / 1000, 0, False, False, 1, False, 1, False, "Hosp_AECons", 0.12, 300, 1000, "882A1E9B430C5FF8BD904A71D3C7BBF4A30133FF") 'different from v4.1 due to exclusion of 'nonstymulating' uplighter lamps.
            ' 200 / 200 gives 1.0. Together with Hosp_ClassRm (300 / 300) this is the largest
            ' ratio in the table.
            Case 1101
                ' Hosp_Lecture
                Return New ActivityData2021(False, True, 2, 200 / 200, 0, False, False, 1, False, 1, False, "Hosp_Lecture", 0, 200, 200, "FD185E2A522DD5319A22A1B2E752C0A7C42E94CB") 'different from v4.1 due to exclusion of 'nonstymulating' uplighter lamps.
            Case 1102
                ' Hosp_Hydrotherapy
                Return New ActivityData2021(False, True, 2, 30 / 300, 0, False, False, 1, False, 1, False, "Hosp_Hydrotherapy", 0, 300, 300, "BABF02604BE85F89BC1DA2D8375896EE350BC22E")
            ' Uses 3 as the third argument and True as the eleventh, unlike the other Hosp rows,
            ' which use 2 and False.
            Case 1103
                ' Hosp_IndProcess
                Return New ActivityData2021(True, True, 3, 0.12352459, 0, False, False, 2, True, 1, True, "Hosp_IndProcess", 0, 300, 500, "36D9BB614E4EEEDF4E8C859763D81042554ED8F6")  'different from v4.1 due to exclusion of 'nonstymulating' uplighter lamps.
            Case 1104
                ' Hosp_Lab
                Return New ActivityData2021(True, False, 2, 80 / 1000, 0, False, False, 1, True, 1, False, "Hosp_Lab", 0.12, 500, 1000, "8F4BEE63D10828EE4B8831657207BD5BC41010FC")
            ' The only row passing True as the seventh argument, matching v4_1d's sixth.
            Case 1105
                ' Hosp_OpTheatre
                Return New ActivityData2021(False, False, 2, 125 / 1000, 0, False, True, 0, False, 0, False, "Hosp_OpTheatre", 0.12, 500, 1000, "B9D54FF112E74F83AD88475165238918BAFD6566")
            Case 1106
                ' Hosp_Changing
                Return New ActivityData2021(False, True, 2, 50 / 100, 0, False, False, 0, False, 0, False, "Hosp_Changing", 0.88, 100, 200, "944440BB3B2AC982E3AD1681750D8581483BFA1A")
            Case 1107
                ' Hosp_ClassRm
                Return New ActivityData2021(True, False, 2, 300 / 300, 0, False, False, 1, True, 1, False, "Hosp_ClassRm", 0, 300, 300, "8945CE9DEE83F3992B4EE8ADCD1B8995EA933520") 'different from v4.1 due to exclusion of 'nonstymulating' uplighter lamps.
            Case 1108
                ' Hosp_Diagnostic
                Return New ActivityData2021(False, False, 2, 5 / 50, 0, False, False, 0, False, 1, False, "Hosp_Diagnostic", 0.12, 50, 300, "FE2C12A2260388C06C6889B0232A3C46DAD65FBC") 'different from v4.1 due to exclusion of 'nonstymulating' uplighter lamps.
            Case 1109
                ' Hosp_Bath
                Return New ActivityData2021(False, False, 2, 0.234116288, 0, False, False, 1, False, 0, False, "Hosp_Bath", 0, 200, 200, "6AE7BF12E28BB3C2A73444CBB577699B1F764437") 'different from v4.1 due to exclusion of 'nonstymulating' uplighter lamps.
            Case 1110
                ' Hosp_Wards
                Return New ActivityData2021(False, False, 2, 0.175153846, 0, False, False, 1, True, 1, False, "Hosp_Wards", 0.12, 100, 300, "F591E7D25FCE58187E668751BE01EA0507818D2F") 'different from v4.1 due to exclusion of 'nonstymulating' uplighter lamps.
            Case 1111
                ' Hosp_Office
                Return New ActivityData2021(True, False, 2, 117 / 600, 0, False, False, 1, True, 1, False, "Hosp_Office", 0, 300, 500, "696982C220ED4B3FDF286D9C46615089C47F1436") 'different from v4.1 due to exclusion of 'nonstymulating' uplighter lamps.
            Case 1112
                ' Terminal_Circulation
                Return New ActivityData2021(False, True, 2, 0.116111111, 0, False, False, 1, False, 0, False, "Terminal_Circulation", 0, 100, 100, "46B23AE404C8FCB4ECD35DC1C9450E0EDA5C1F70") 'different from v4.1 due to exclusion of 'nonstymulating' uplighter lamps.
            Case 1113
                ' Terminal_Plant
                Return New ActivityData2021(True, False, 2, 22 / 200, 0, False, False, 0, False, 0, False, "Terminal_Plant", 0, 200, 200, "3DF7D1EAAFEE3FF4B7C2C6776B14CFED3E9C9B72") 'different from v4.1 due to exclusion of 'nonstymulating' uplighter lamps.
            Case 1114
                ' Terminal_Reception
                Return New ActivityData2021(False, False, 2, 0.121, 9, False, False, 1, False, 1, False, "Terminal_Reception", 0, 200, 200, "67449CCAD7AEC6CC8062EAC947BA0A69737D630D") 'different from v4.1 due to exclusion of 'nonstymulating' uplighter lamps.
            Case 1115
                ' Terminal_Store
                Return New ActivityData2021(True, False, 2, 0.118461538, 0, False, False, 0, False, 0, False, "Terminal_Store", 0, 100, 200, "B2342296D29115476C41F2083EE8878810191F97") 'different from v4.1 due to exclusion of 'nonstymulating' uplighter lamps.
            Case 1118
                ' Terminal_Toilet
                Return New ActivityData2021(False, False, 2, 0.118888889, 0, False, False, 1, False, 0, False, "Terminal_Toilet", 0, 200, 200, "AC14BA48936641488D9B25F1689B343E3E433259") 'different from v4.1 due to exclusion of 'nonstymulating' uplighter lamps.
            Case 1119
                ' Terminal_WaitRm
                Return New ActivityData2021(False, True, 2, 0.184615385, 0, False, False, 1, False, 1, False, "Terminal_WaitRm", 0.12, 200, 200, "C06A829EEC813F64E3EF76015CC0B7BB6FFF2922") 'different from v4.1 due to exclusion of 'nonstymulating' uplighter lamps.
            Case 1120
                ' Terminal_Lounges
                Return New ActivityData2021(False, True, 2, 0.204931973, 0, False, False, 1, False, 1, False, "Terminal_Lounges", 0.12, 200, 200, "F729F429E65B7C3CF4482F384788F4BE857D1952") 'different from v4.1 due to exclusion of 'nonstymulating' uplighter lamps.
            Case 1121
                ' Terminal_FoodPrep
                Return New ActivityData2021(False, False, 2, 0.118461538, 0, False, False, 1, False, 0, False, "Terminal_FoodPrep", 0.12, 500, 500, "B2FB0803BAA98D92A5A2ACBCD9DAEC786C449F62") 'different from v4.1 due to exclusion of 'nonstymulating' uplighter lamps.
            Case 1122
                ' Terminal_EatDrink
                Return New ActivityData2021(False, True, 2, 0.214285714, 0, False, False, 1, False, 1, False, "Terminal_EatDrink", 0.12, 200, 300, "AF604A43634DEA1BEEAF16CA048091DD294E1C34") 'different from v4.1 due to exclusion of 'nonstymulating' uplighter lamps.
            Case 1123
                ' Terminals_Office
                Return New ActivityData2021(True, False, 2, 0.122648148, 0, False, False, 1, True, 1, False, "Terminals_Office", 0.12, 300, 500, "FE13AD69C83BF942EC038E92EEA8DE7432C20F9C") 'different from v4.1 due to exclusion of 'nonstymulating' uplighter lamps.
            Case 1124
                ' Terminals_Checkin
                Return New ActivityData2021(False, True, 2, 0.341435185, 0, False, False, 1, False, 0, False, "Terminals_Checkin", 0.12, 200, 500, "0094190E7B84BDCF8A213867EA21EED6770D450B") 'different from v4.1 due to exclusion of 'nonstymulating' uplighter lamps.
            Case 1125
                ' EmgcySvc_Store
                Return New ActivityData2021(True, False, 2, 0.121, 0, False, False, 0, False, 0, False, "EmgcySvc_Store", 0, 100, 200, "C3E41173C4D6A1D2430CC1D802CE55A0E572F7AE")
            Case 1126
                ' EmgcySvc_Circulation
                Return New ActivityData2021(False, True, 2, 0.121, 0, False, False, 1, False, 0, False, "EmgcySvc_Circulation", 0, 100, 200, "B117F757368D3A2B8D4720B65AD0316F6D8CBA23") 'different from v4.1 due to exclusion of 'nonstymulating' uplighter lamps.
            Case 1127
                ' EmgcySvc_Toilet
                Return New ActivityData2021(False, False, 2, 0.121, 0, False, False, 1, False, 0, False, "EmgcySvc_Toilet", 0, 200, 200, "F91DD0D636F9201E6539C70D39F088E7C3382D1F")
            Case 1128
                ' EmgcySvc_Reception
                Return New ActivityData2021(False, False, 2, 0.120185185, 9, False, False, 1, False, 1, False, "EmgcySvc_Reception", 0, 100, 200, "BFBFD7B61C11AC2CB407900A34DEB037E651C2BF") 'different from v4.1 due to exclusion of 'nonstymulating' uplighter lamps.
            Case 1129
                ' EmgcySvc_Changing
                Return New ActivityData2021(False, True, 2, 13 / 100, 0, False, False, 0, False, 0, False, "EmgcySvc_Changing", 0.88, 100, 200, "8B98F315779EC63DCDBFB96B3D02E0BE07E53EDC")
            Case 1130
                ' EmgcySvc_FoodPrep
                Return New ActivityData2021(False, False, 2, 0.215338983, 0, False, False, 1, False, 0, False, "EmgcySvc_FoodPrep", 0.12, 500, 500, "A75E5BFF32FC458470999B6B2C383C69453F2930") 'different from v4.1 due to exclusion of 'nonstymulating' uplighter lamps.
            Case 1131
                ' EmgcySvc_DrySptHall
                Return New ActivityData2021(False, True, 2, 15 / 300, 0, False, False, 2, True, 1, True, "EmgcySvc_DrySptHall", 0, 300, 300, "A90EA6FE3C47EEDBC634BC341C461CC43AE6B375") 'different from v4.1 due to exclusion of 'nonstymulating' uplighter lamps.
            Case 1132
                ' EmgcySvc_EatDrink
                Return New ActivityData2021(False, True, 2, 0.412881356, 0, False, False, 1, False, 1, False, "EmgcySvc_EatDrink", 0.12, 200, 300, "CEB9368E56D9621B14A75E3A2CD2498E3ACA9A95") 'different from v4.1 due to exclusion of 'nonstymulating' uplighter lamps.
            Case 1133
                ' EmgcySvc_Plant
                Return New ActivityData2021(True, False, 2, 22 / 200, 0, False, False, 0, False, 0, False, "EmgcySvc_Plant", 0, 200, 200, "41D460E5D57089C59387781CAB967B75F462CADC")
            Case 1134
                ' EmgcySvc_Cell
                Return New ActivityData2021(False, False, 2, 0.222857143, 0, False, False, 1, False, 1, False, "EmgcySvc_Cell", 0, 100, 100, "31A48E56182CC880C43C43FC8C7B2827B75E70BC") 'different from v4.1 due to exclusion of 'nonstymulating' uplighter lamps.
            Case 1135
                ' EmgcySvc_Bed
                Return New ActivityData2021(False, False, 2, 0.091428571, 0, False, False, 1, False, 1, False, "EmgcySvc_Bed", 0.7, 100, 100, "A6679B83D0CD546EFB586BEAF55919D67E6E1585") 'different from v4.1 due to exclusion of 'nonstymulating' uplighter lamps.
            Case 1136
                ' EmgcySvc_Bath
                Return New ActivityData2021(False, False, 2, 0.166037736, 0, False, False, 1, False, 0, False, "EmgcySvc_Bath", 0, 200, 200, "8BF74A1B7DB4EA4CCC150826EBCBEE25468FFF61") 'different from v4.1 due to exclusion of 'nonstymulating' uplighter lamps.
            Case 1137
                ' EmgcySvc_FitGym
                Return New ActivityData2021(False, True, 2, 0.17, 0, False, False, 1, False, 1, False, "EmgcySvc_FitGym", 0, 300, 300, "ABD6DD075FFDA6CB16D4524BB0FE0CCAA85F3924") 'different from v4.1 due to exclusion of 'nonstymulating' uplighter lamps.
            Case 1138
                ' EmgcySvc_Office
                Return New ActivityData2021(True, False, 2, 0.12765, 0, False, False, 1, True, 1, False, "EmgcySvc_Office", 0.12, 300, 500, "DC4283542653563087DAE962F8DAF01385B5814F") 'different from v4.1 due to exclusion of 'nonstymulating' uplighter lamps.
            ' Uses 3 as the third argument and 500, 500. Misc24Hr_ServerRoom below has otherwise
            ' equal values but 2 and 100, 100.
            Case 1145
                ' Misc24Hr_DataCentre
                Return New ActivityData2021(True, False, 3, 0.09625, 0, False, False, 0, False, 0, False, "Misc24Hr_DataCentre", 0, 500, 500, "6690A54EEA7F3CB9CD45D311A4A80BC30E343424")
            Case 1146
                ' Misc24Hr_ServerRoom
                Return New ActivityData2021(True, False, 2, 0.09625, 0, False, False, 0, False, 0, False, "Misc24Hr_ServerRoom", 0, 100, 100, "D40A6FAEF1A7537A2C4C3DCD1DACF29EE335FCE6")
            Case 1147
                ' LibMusGall_Store
                Return New ActivityData2021(True, False, 2, 0.12375, 0, False, False, 0, False, 0, False, "LibMusGall_Store", 0, 100, 200, "40884D4B33F7C9EB3A923C9EA14DD309F9786D6F") 'different from v4.1 due to exclusion of 'nonstymulating' uplighter lamps.
            Case 1148
                ' LibMusGall_Circulation
                Return New ActivityData2021(False, True, 2, 0.12375, 0, False, False, 1, False, 0, False, "LibMusGall_Circulation", 0, 100, 100, "C5D7D0962D648AC264FA50A510DCEA6C43374724") 'different from v4.1 due to exclusion of 'nonstymulating' uplighter lamps.
            Case 1149
                ' LibMusGall_Toilet
                Return New ActivityData2021(False, False, 2, 0.12375, 0, False, False, 1, False, 0, False, "LibMusGall_Toilet", 0, 200, 200, "82F86AC7A9438442EC838F42E951C1D9FDBAC04C") 'different from v4.1 due to exclusion of 'nonstymulating' uplighter lamps.
            Case 1150
                ' LibMusGall_Reception
                Return New ActivityData2021(False, False, 2, 0.094722222, 9, False, False, 1, False, 1, False, "LibMusGall_Reception", 0, 100, 300, "4BC53102BE5B7E6283311130EC79DFAE581E8F99") 'different from v4.1 due to exclusion of 'nonstymulating' uplighter lamps.
            Case 1151
                ' LibMusGall_FoodPrep
                Return New ActivityData2021(False, False, 2, 0.176, 0, False, False, 1, False, 0, False, "LibMusGall_FoodPrep", 0.12, 500, 500, "E9E868E5B20FBF505020D4645A802506510D2516") 'different from v4.1 due to exclusion of 'nonstymulating' uplighter lamps.
            Case 1152
                ' LibMusGall_Lecture
                Return New ActivityData2021(False, True, 2, 0.15, 0, False, False, 1, False, 1, False, "LibMusGall_Lecture", 0, 200, 500, "15C77E38A432B75BF48B62C715C6EC76AF29F8B7")
            Case 1153
                ' LibMusGall_Lab
                Return New ActivityData2021(True, False, 2, 0.097777778, 0, False, False, 1, True, 1, False, "LibMusGall_Lab", 0.12, 500, 500, "DE8123D9690A2B80DCAD6FEA08950E9439176AB8")
            Case 1154
                ' LibMusGall_EatDrink
                Return New ActivityData2021(False, True, 2, 96 / 300, 0, False, False, 1, False, 1, False, "LibMusGall_EatDrink", 0.12, 200, 300, "385B046D85579CC6DAE0E146A3C8760BB201BE46")
            Case 1155
                ' LibMusGall_Plant
                Return New ActivityData2021(True, False, 2, 22 / 200, 0, False, False, 0, False, 0, False, "LibMusGall_Plant", 0, 200, 200, "E4951D0C60448481788A2626545F3ADBC6FCD33E")
            Case 1156
                ' LibMusGall_WkshpSS
                Return New ActivityData2021(True, False, 2, 0.062222222, 0, False, False, 1, True, 1, False, "LibMusGall_WkshpSS", 0.12, 300, 500, "FD356415C2FEF5BA05A0B94C2B405F391D19EE8E") 'different from v4.1 due to exclusion of 'nonstymulating' uplighter lamps.
            ' 13.2 is the only non-whole value in the fifth position.
            Case 1157
                ' LibMusGall_DisplayPublic
                Return New ActivityData2021(False, True, 2, 0.149702315, 13.2, False, False, 1, False, 1, False, "LibMusGall_DisplayPublic", 0, 200, 500, "4CB1B9CD1B6EE120116821468C1AD97F18D6E6F0") 'different from v4.1 due to exclusion of 'nonstymulating' uplighter lamps and difference in interpretation of limit. This limit is based on average illuminance and so should be fine.
            Case 1158
                ' LibMusGall_Office
                Return New ActivityData2021(True, False, 2, 0.098666667, 0, False, False, 1, True, 1, False, "LibMusGall_Office", 0.12, 300, 500, "D6B19C7A7BF4E4D5AC0FD050861BE5B18FD37CAE") 'different from v4.1 due to exclusion of 'nonstymulating' uplighter lamps.
            Case 1159
                ' DayCtr_Store
                Return New ActivityData2021(True, False, 2, 22 / 200, 0, False, False, 0, False, 0, False, "DayCtr_Store", 0, 100, 200, "B098A07353FDFC2AA83BCCD513569521046A16ED")
            Case 1160
                ' DayCtr_Circulation
                Return New ActivityData2021(False, True, 2, 22 / 200, 0, False, False, 1, False, 0, False, "DayCtr_Circulation", 0, 100, 100, "010FC6D8782A09DA8AEF0EC78A42CB63043FEC30") 'different from v4.1 due to exclusion of 'nonstymulating' uplighter lamps.
            Case 1161
                ' DayCtr_Toilet
                Return New ActivityData2021(False, False, 2, 22 / 200, 0, False, False, 1, False, 0, False, "DayCtr_Toilet", 0, 200, 200, "4DBF07B2328F8F7DB7A7B3C1EE61D74958C01028")
            Case 1162
                ' DayCtr_Reception
                Return New ActivityData2021(False, False, 2, 0.108450704, 9, False, False, 1, False, 1, False, "DayCtr_Reception", 0, 100, 200, "799FEDE4CF1619D45EFFBD51B3E314450BBF0E71")
            Case 1163
                ' DayCtr_DrySptHall
                Return New ActivityData2021(False, True, 2, 30 / 640, 0, False, False, 2, True, 1, True, "DayCtr_DrySptHall", 0, 300, 300, "2E6E6EAB4DE2FBA97D7F62C95F23B3CD35FBE433") 'different from v4.1 due to exclusion of 'nonstymulating' uplighter lamps.
            Case 1164
                ' DayCtr_FoodPrep
                Return New ActivityData2021(False, False, 2, 0.143, 0, False, False, 1, False, 0, False, "DayCtr_FoodPrep", 0.12, 500, 500, "DCFD4777CFECC7CC0DA9D4C4294E6FA94A8E1988") 'different from v4.1 due to exclusion of 'nonstymulating' uplighter lamps.
            Case 1165
                ' DayCtr_EatDrink
                Return New ActivityData2021(False, True, 2, 150 / 500, 0, False, False, 1, False, 1, False, "DayCtr_EatDrink", 0.12, 200, 300, "7082D163A1329D73344AD0AFCD6252E9FDC9495F") 'different from v4.1 due to exclusion of 'nonstymulating' uplighter lamps.
            Case 1166
                ' DayCtr_Plant
                Return New ActivityData2021(True, False, 2, 22 / 200, 0, False, False, 0, False, 0, False, "DayCtr_Plant", 0, 200, 200, "2221169DC96949D401508BE64C7E0C5D24F0493D")
            Case 1167
                ' DayCtr_Changing
                Return New ActivityData2021(False, True, 2, 0.11375, 0, False, False, 0, False, 0, False, "DayCtr_Changing", 0.88, 100, 200, "724F0FAD9918E8793B1A67423F3F10EA3CF4C82F")
            Case 1168
                ' DayCtr_WkshpSS
                Return New ActivityData2021(True, False, 2, 0.064166667, 0, False, False, 1, True, 1, False, "DayCtr_WkshpSS", 0.12, 300, 500, "45CC5540B94FBA3E63544B0646F6673B80C86DBE") 'different from v4.1 due to exclusion of 'nonstymulating' uplighter lamps.
            Case 1169
                ' DayCtr_Lecture
                Return New ActivityData2021(False, True, 2, 0.169014085, 0, False, False, 1, False, 1, False, "DayCtr_Lecture", 0, 200, 300, "6002410CE4B3A99C25FD182BA098D3F839C51FAD") 'different from v4.1 due to exclusion of 'nonstymulating' uplighter lamps.
            Case 1170
                ' DayCtr_Office
                Return New ActivityData2021(True, False, 2, 0.105880282, 0, False, False, 1, True, 1, False, "DayCtr_Office", 0.12, 300, 500, "B067408450470289A1CB37DC5ABFBABF53459696") 'different from v4.1 due to exclusion of 'nonstymulating' uplighter lamps.
            Case 1171
                ' PrmHlthCare_Store
                Return New ActivityData2021(True, False, 2, 0.121, 0, False, False, 0, False, 0, False, "PrmHlthCare_Store", 0, 100, 200, "3BF3F40944BA6FFEAD255DD3E30B94EC427EBEE9")
            Case 1172
                ' PrmHlthCare_Circulation
                Return New ActivityData2021(False, True, 2, 0.121, 0, False, False, 1, False, 0, False, "PrmHlthCare_Circulation", 0, 100, 200, "2CCF1E4011B8483B3E96775EB08F07CB18FEBD02") 'different from v4.1 due to exclusion of 'nonstymulating' uplighter lamps.
            Case 1173
                ' PrmHlthCare_Toilet
                Return New ActivityData2021(False, False, 2, 0.121, 0, False, False, 1, False, 0, False, "PrmHlthCare_Toilet", 0, 200, 200, "5A96B293F4D1647EE8C304B98F670C891684AFF1") 'different from v4.1 due to exclusion of 'nonstymulating' uplighter lamps.
            Case 1174
                ' PrmHlthCare_Reception
                Return New ActivityData2021(False, False, 2, 0.11, 9, False, False, 1, False, 1, False, "PrmHlthCare_Reception", 0, 200, 200, "5EB8B2A1B7DA5619A0DC23FC89C09D8AAE0C9458")
            Case 1175
                ' PrmHlthCare_Plant
                Return New ActivityData2021(True, False, 2, 22 / 200, 0, False, False, 0, False, 0, False, "PrmHlthCare_Plant", 0, 200, 200, "097C6FA4659A6A0128A56DBEF0BDC8A2FB8918F3")
            Case 1176
                ' PrmHlthCare_Office
                Return New ActivityData2021(True, False, 2, 0.082, 0, False, False, 1, True, 1, False, "PrmHlthCare_Office", 0.12, 300, 500, "D4DFE01004B84E234B428D4345AE595FAB3251ED") 'different from v4.1 due to exclusion of 'nonstymulating' uplighter lamps.
            Case 1177
                ' Court_Store
                Return New ActivityData2021(True, False, 2, 0.12375, 0, False, False, 0, False, 0, False, "Court_Store", 0, 100, 200, "AF261FA6FA761C511BA0F9D1BDB29180C12CD0C1") 'different from v4.1 due to exclusion of 'nonstymulating' uplighter lamps.
            Case 1178
                ' Court_Circulation
                Return New ActivityData2021(False, True, 2, 0.112444444, 0, False, False, 1, False, 0, False, "Court_Circulation", 0, 100, 100, "97DC0211DA322F117F63487D9C6FBAEDD92FD3C7") 'different from v4.1 due to exclusion of 'nonstymulating' uplighter lamps.
            Case 1179
                ' Court_Toilet
                Return New ActivityData2021(False, False, 2, 0.112444444, 0, False, False, 1, False, 0, False, "Court_Toilet", 0, 200, 200, "E270F85F73F559D6BEA9901D71AE71DF38FAEBB5") 'different from v4.1 due to exclusion of 'nonstymulating' uplighter lamps.
            Case 1180
                ' Court_Reception
                Return New ActivityData2021(False, False, 2, 0.103888889, 9, False, False, 1, False, 1, False, "Court_Reception", 0, 100, 200, "73E8DFA83595122F79B0C5E50A4F11BA6F35AE8B") 'different from v4.1 due to exclusion of 'nonstymulating' uplighter lamps.
            Case 1181
                ' Court_FoodPrep
                Return New ActivityData2021(False, False, 2, 0.183333333, 0, False, False, 1, False, 0, False, "Court_FoodPrep", 0.12, 500, 500, "166526C3C5E037D9B02DF73E8D9A2FD3B3AE4FB3") 'different from v4.1 due to exclusion of 'nonstymulating' uplighter lamps.
            Case 1182
                ' Court_Lecture
                Return New ActivityData2021(False, True, 2, 65 / 400, 0, False, False, 1, False, 1, False, "Court_Lecture", 0, 200, 300, "0C43DE206D8F053D38EA3E3CCB372A774DA7095C") 'different from v4.1 due to exclusion of 'nonstymulating' uplighter lamps.
            Case 1183
                ' Court_EatDrink
                Return New ActivityData2021(False, True, 2, 0.257777778, 0, False, False, 1, False, 1, False, "Court_EatDrink", 0.12, 200, 300, "DF1FC6874EAE400182697C1E75FC878662E8B528") 'different from v4.1 due to exclusion of 'nonstymulating' uplighter lamps.
            Case 1184
                ' Court_Plant
                Return New ActivityData2021(True, False, 2, 22 / 200, 0, False, False, 0, False, 0, False, "Court_Plant", 0, 200, 200, "BE596902A3B6F4CCDAF5DFB5D79DEE9E0B307BF0")
            Case 1185
                ' Court_Cell
                Return New ActivityData2021(False, False, 2, 0.143, 0, False, False, 1, False, 1, False, "Court_Cell", 0, 100, 100, "5E56A33E329D7BAB04CB73C74794D66C9B6BD9BE") 'different from v4.1 due to exclusion of 'nonstymulating' uplighter lamps.
            Case 1186
                ' Court_Office
                Return New ActivityData2021(True, False, 2, 0.121161972, 0, False, False, 1, True, 1, False, "Court_Office", 0.12, 300, 500, "9451534A5AE3C5270A7E926CB0A5B34E97AEFDCC") 'different from v4.1 due to exclusion of 'nonstymulating' uplighter lamps.
            Case 1187
                ' D2_Changing_High
                Return New ActivityData2021(False, True, 2, 0.125873016, 0, False, False, 0, False, 0, False, "D2_Changing_High", 0.88, 100, 200, "6A0E4751405E88AAA6EC9E412486BFB2D1DDEDC4")
            Case 1188
                ' D2_Circulation
                Return New ActivityData2021(False, True, 2, 0.100833333, 0, False, False, 1, False, 0, False, "D2_Circulation", 0, 100, 100, "E6D6435C3BB7C9BAD32E8B46743B32CA094B22C2") 'different from v4.1 due to exclusion of 'nonstymulating' uplighter lamps.
            Case 1189
                ' D2_DrySptHall
                Return New ActivityData2021(False, True, 2, 0.046710526, 0, False, False, 2, True, 1, True, "D2_DrySptHall", 0, 300, 300, "1BCBEA94BAAAA8DB2EC7435761AE72C94F3FAEFC") 'different from v4.1 due to exclusion of 'nonstymulating' uplighter lamps.
            Case 1190
                ' D2_EatDrink
                Return New ActivityData2021(False, True, 2, 0.218305085, 0, False, False, 1, False, 1, False, "D2_EatDrink", 0.12, 200, 300, "3BD115C22EC7B827449E30FBCC47764212B94A3A") 'different from v4.1 due to exclusion of 'nonstymulating' uplighter lamps.
            Case 1191
                ' D2_FitStud
                Return New ActivityData2021(False, True, 2, 0.132222222, 0, False, False, 1, False, 1, False, "D2_FitStud", 0, 300, 300, "B9C83BF8EBAB38C10567BA1E99DEB7CBC6C9FA69") 'different from v4.1 due to exclusion of 'nonstymulating' uplighter lamps.
            Case 1192
                ' D2_FitGym
                Return New ActivityData2021(False, True, 2, 0.17, 0, False, False, 1, False, 1, False, "D2_FitGym", 0, 300, 300, "756EE67CE514C18A5340F86C7D4141541BAB9880") 'different from v4.1 due to exclusion of 'nonstymulating' uplighter lamps.
            Case 1193
                ' D2_FoodPrep
                Return New ActivityData2021(False, False, 2, 0.130508474, 0, False, False, 1, False, 0, False, "D2_FoodPrep", 0.12, 500, 500, "4AA3210A22581DD59AE6B55262D6D57778E488F0") 'different from v4.1 due to exclusion of 'nonstymulating' uplighter lamps.
            Case 1194
                ' D2_Lecture
                Return New ActivityData2021(False, True, 2, 105 / 600, 0, False, False, 1, False, 1, False, "D2_Lecture", 0, 200, 300, "699EABA94FD796C6D04EAA1345DE83F95E670001") 'different from v4.1 due to exclusion of 'nonstymulating' uplighter lamps.
            Case 1195
                ' D2_Auditoria
                Return New ActivityData2021(False, True, 2, 0.34117647, 0, False, False, 0, False, 1, False, "D2_Auditoria", 0, 200, 300, "FFC80C92E163F71D9C81AE046A99B0749380F858") 'different from v4.1 due to exclusion of 'nonstymulating' uplighter lamps.
            ' 675 / 3000 = 0.225. The 300, 750 pair is the only one here with 750 as its upper
            ' figure.
            Case 1196
                ' D2_IceRink
                Return New ActivityData2021(False, True, 2, 675 / 3000, 0, False, False, 0, False, 1, False, "D2_IceRink", 0, 300, 750, "1DA74D268A4BCAE5DA66A781C57A9950227EDF4F") 'different from v4.1 due to exclusion of 'nonstymulating' uplighter lamps.
            Case 1197
                ' D2_Laund
                Return New ActivityData2021(False, False, 2, 77 / 800, 0, False, False, 1, False, 0, False, "D2_Laund", 0, 300, 300, "610BF455DE7AAFBD7A44F34AC29931BC724F9F10") 'different from v4.1 due to exclusion of 'nonstymulating' uplighter lamps.
            Case 1198
                ' D2_Stage
                Return New ActivityData2021(False, True, 2, 0.049411765, 0, False, False, 0, False, 0, False, "D2_Stage", 0, 300, 300, "98110EB1A70E209C7B766454360DC3B9F4C447CD") 'different from v4.1 due to exclusion of 'nonstymulating' uplighter lamps.
            Case 1199
                ' D2_Plant
                Return New ActivityData2021(True, False, 2, 22 / 200, 0, False, False, 0, False, 0, False, "D2_Plant", 0, 200, 200, "15190A27BE9AAEDDAF77020CFC5043634BB9CD72")
            Case 1200
                ' D2_CirculationPub
                Return New ActivityData2021(False, True, 2, 0.241176471, 0, False, False, 1, False, 0, False, "D2_CirculationPub", 0, 100, 200, "3D2B945E15A2451DFAEE354CC96C40DB09817A19") 'different from v4.1 due to exclusion of 'nonstymulating' uplighter lamps.
            Case 1201
                ' D2_Reception
                Return New ActivityData2021(False, False, 2, 0.125583333, 9, False, False, 1, False, 1, False, "D2_Reception", 0, 100, 300, "4C8644A97F38235EDFE3C3CEC29B33095B66A11B")
            Case 1202
                ' D2_Sales
                Return New ActivityData2021(False, True, 2, 0.102253521, 10, False, False, 1, False, 1, False, "D2_Sales", 0, 300, 500, "DD479F4BA243B34295A4CEE3F6852494D400DAF5") 'different from v4.1 due to exclusion of 'nonstymulating' uplighter lamps.
            ' The values match v4_1d row 1203, including 1 as the eighth argument.
            Case 1203
                ' D2_Store
                Return New ActivityData2021(True, False, 2, 22 / 200, 0, False, False, 1, False, 0, False, "D2_Store", 0, 100, 200, "89103062120B8FD10548178CB7363C096E689624") 'different from v4.1 due to exclusion of 'nonstymulating' uplighter lamps.
            Case 1204
                ' D2_Swim
                Return New ActivityData2021(False, True, 2, 0.163053411, 0, False, False, 1, False, 1, False, "D2_Swim", 0, 300, 300, "F8CE8A2EE2B940C4DA39F3F78BEC864D23FCDEED") 'different from v4.1 due to exclusion of 'nonstymulating' uplighter lamps.
            Case 1205
                ' D2_Toilet
                Return New ActivityData2021(False, False, 2, 0.100833333, 0, False, False, 1, False, 0, False, "D2_Toilet", 0, 200, 200, "A8FBA63CE0CE91494B7491265E0EF939076EB9AF") 'different from v4.1 due to exclusion of 'nonstymulating' uplighter lamps.
            Case 1206
                ' D2_WkshpSS
                Return New ActivityData2021(True, False, 2, 0.067083333, 0, False, False, 1, True, 1, False, "D2_WkshpSS", 0.12, 300, 500, "E8CB97A7AF0AF3FF5558096B2E0F2FB3EFA8B880") 'different from v4.1 due to exclusion of 'nonstymulating' uplighter lamps. May need to change a few if the relaxation is on the 2 and not the 1, as they're then different. NB - the older version of the regs CIBSE #1 lookup has this as no to relaxation, meaning is listed as 93.7 for 300x500.
            Case 1207
                ' D2_Office
                Return New ActivityData2021(True, False, 2, 0.116471831, 0, False, False, 1, True, 1, False, "D2_Office", 0.12, 300, 500, "1930BA625DD487B6C2FD502EF44284D64D2079A3") 'different from v4.1 due to exclusion of 'nonstymulating' uplighter lamps.
            Case 1208
                ' D1_Edu_Changing
                Return New ActivityData2021(False, True, 2, 0.141386861, 0, False, False, 0, False, 0, False, "D1_Edu_Changing", 0.88, 100, 100, "3289AA0DAB526D994DA65ABB177EB152E5EB3224")
            Case 1209
                ' D1_Edu_Circulation
                Return New ActivityData2021(False, True, 2, 22 / 200, 0, False, False, 1, False, 0, False, "D1_Edu_Circulation", 0, 100, 100, "12AB263BFF015DB4E3D00B7157FA9F75C6BE6FD7")
            Case 1210
                ' D1_Edu_DrySptHall
                Return New ActivityData2021(False, True, 2, 0.052724359, 0, False, False, 2, True, 1, True, "D1_Edu_DrySptHall", 0, 300, 500, "BA7F8BA99E27EE1E57B366E6A16D20A8F20273AD")
            Case 1211
                ' D1_Edu_EatDrink
                Return New ActivityData2021(False, True, 2, 68 / 340, 0, False, False, 1, False, 1, False, "D1_Edu_EatDrink", 0.12, 200, 200, "CA13EB9640E824C931B255F3A9365A77950F8D69")
            Case 1212
                ' D1_Edu_FoodPrep
                Return New ActivityData2021(False, False, 2, 0.1815, 0, False, False, 1, False, 0, False, "D1_Edu_FoodPrep", 0.12, 500, 500, "ECC44272714D25A30095BE97E0B6D40D6A339D6A")
            Case 1213
                ' D1_Edu_Lecture
                Return New ActivityData2021(True, True, 2, 0.218309859, 0, False, False, 1, False, 1, False, "D1_Edu_Lecture", 0, 300, 300, "7459D0E3BCC04CE26EC5658F7372C4D78D6F80D0") 'We add 20 lux in these, so that all things ave an extra 20 lux over the IT ones.
            Case 1214
                ' D1_Edu_HighDensIT
                Return New ActivityData2021(True, False, 2, 0.218309859, 0, False, False, 1, True, 1, False, "D1_Edu_HighDensIT", 0.12, 300, 300, "990E3A9DE41E45ADC3198A5939B1CDC2AD477569") 'different from v4.1 due to exclusion of 'nonstymulating' uplighter lamps.
            Case 1215
                ' D1_Edu_Lab
                Return New ActivityData2021(True, False, 2, 0.209859155, 0, False, False, 1, True, 1, False, "D1_Edu_Lab", 0, 500, 500, "862733030DEC82316CF37B2B821453BF72F3D9E5")
            Case 1216
                ' D1_Edu_Plant
                Return New ActivityData2021(True, False, 2, 22 / 200, 0, False, False, 0, False, 0, False, "D1_Edu_Plant", 0, 200, 200, "9FE70C48E840540110F5F45AD7C9531155614DFF")
            Case 1217
                ' D1_Edu_Reception
                Return New ActivityData2021(False, False, 2, 0.1155, 9, False, False, 1, False, 1, False, "D1_Edu_Reception", 0, 300, 300, "3AF7CA695897B5D266E512C5F3402C80A8EB317C") 'different from v4.1 due to exclusion of 'nonstymulating' uplighter lamps.
            Case 1218
                ' D1_Edu_Store
                Return New ActivityData2021(True, False, 2, 0.121, 0, False, False, 0, False, 0, False, "D1_Edu_Store", 0, 100, 100, "290AD3B9B4B23D4DE628AFA9FE2B413B6C53D3FD") 'different from v4.1 due to exclusion of 'nonstymulating' uplighter lamps.
            Case 1219
                ' D1_Edu_Swim
                Return New ActivityData2021(False, True, 2, 0.14577957, 0, False, False, 1, False, 1, False, "D1_Edu_Swim", 0, 300, 300, "415915F775F4CEE283FBC423B762A2B5B4517264") 'different from v4.1 due to exclusion of 'nonstymulating' uplighter lamps.
            Case 1220
                ' D1_Edu_Toilet
                Return New ActivityData2021(False, False, 2, 44 / 400, 0, False, False, 1, False, 0, False, "D1_Edu_Toilet", 0, 100, 100, "2AA494D957A3947B05DF6A845EBB811AB1C097DD")
            Case 1221
                ' D1_Edu_WkshpSS
                Return New ActivityData2021(True, False, 2, 0.063259259, 0, False, False, 1, True, 1, False, "D1_Edu_WkshpSS", 0.12, 500, 500, "DB62652F74CFD9058D59A6B6842AA1E427DB1CDC") 'different from v4.1 due to exclusion of 'nonstymulating' uplighter lamps.
            Case 1222
                ' D1_Edu_Teaching
                Return New ActivityData2021(True, False, 2, 0.552323944, 0, False, False, 1, True, 1, False, "D1_Edu_Teaching", 0.12, 300, 300, "01F7E42B8EA37A8E6010489B8160B762E3572F68") 'different from v4.1 due to exclusion of 'nonstymulating' uplighter lamps.
            Case 1223
                ' D1_Edu_Office
                Return New ActivityData2021(True, False, 2, 0.103, 0, False, False, 1, True, 1, False, "D1_Edu_Office", 0.12, 300, 300, "482EB34747240D956B16FF0BDB4DAB54B8234CA1") 'different from v4.1 due to exclusion of 'nonstymulating' uplighter lamps.
            Case 1224
                ' Prison_Cell
                Return New ActivityData2021(False, False, 2, 0.18984127, 0, False, False, 1, False, 1, False, "Prison_Cell", 0.12, 100, 100, "C1107C540161C05DCB6091D4A94AC529DEBD83EF") 'different from v4.1 due to exclusion of 'nonstymulating' uplighter lamps.
            Case 1225
                ' Prison_Store
                Return New ActivityData2021(True, False, 2, 0.125830258, 0, False, False, 0, False, 0, False, "Prison_Store", 0, 100, 200, "771E98E1173A27F36D13803CFF9637DBA8F63D70") 'different from v4.1 due to exclusion of 'nonstymulating' uplighter lamps.
            Case 1226
                ' Prison_Circulation
                Return New ActivityData2021(False, True, 2, 0.113653137, 0, False, False, 1, False, 0, False, "Prison_Circulation", 0, 100, 100, "BC138CBCBDE7A72257882BE779AE7D44A9FC4E2F") 'different from v4.1 due to exclusion of 'nonstymulating' uplighter lamps.
            Case 1227
                ' Prison_Toilet
                Return New ActivityData2021(False, False, 2, 0.113653137, 0, False, False, 1, False, 0, False, "Prison_Toilet", 0, 200, 200, "07C27D034DF36DD9FE6CE944976FB8409C442434") 'different from v4.1 due to exclusion of 'nonstymulating' uplighter lamps.
            Case 1228
                ' Prison_Reception
                Return New ActivityData2021(False, False, 2, 0.121, 9, False, False, 1, False, 1, False, "Prison_Reception", 0, 100, 200, "433D0CDC93267B2BC0218812217C94FB440B3792") 'different from v4.1 due to exclusion of 'nonstymulating' uplighter lamps.
            Case 1229
                ' Prison_DrySptHall
                Return New ActivityData2021(False, True, 2, 0.05, 0, False, False, 2, True, 1, True, "Prison_DrySptHall", 0, 300, 300, "FE0118BD9C6DE0BA692E13B147F2D29DA4735594") 'different from v4.1 due to exclusion of 'nonstymulating' uplighter lamps.
            Case 1230
                ' Prison_Changing
                Return New ActivityData2021(False, True, 2, 0.13, 0, False, False, 0, False, 0, False, "Prison_Changing", 0.88, 100, 200, "76D05D4D1CF1B98CDAEBD8CD6F2E072AFDAE71D1") 'Showers Domestic
            Case 1231
                ' Prison_Lecture
                Return New ActivityData2021(True, True, 2, 0.183098592, 0, False, False, 1, False, 1, False, "Prison_Lecture", 0, 200, 300, "4EFB9EAC2A0A5842799AB9A55E0F4B2BD227206F") 'different from v4.1 due to exclusion of 'nonstymulating' uplighter lamps.
            Case 1232
                ' Prison_EatDrink
                Return New ActivityData2021(False, True, 2, 0.140606061, 0, False, False, 1, False, 1, False, "Prison_EatDrink", 0.12, 200, 300, "8BB41059CC44BCCEA193B3E7C38A3AFDC155FAF4") 'different from v4.1 due to exclusion of 'nonstymulating' uplighter lamps.
            Case 1233
                ' Prison_Bath
                Return New ActivityData2021(False, False, 2, 0.208484848, 0, False, False, 1, False, 0, False, "Prison_Bath", 0, 200, 200, "B3C4FA99E41F19BA52FF6CF25BB674AF507EB0FD") 'different from v4.1 due to exclusion of 'nonstymulating' uplighter lamps.
            Case 1234
                ' Prison_Plant
                Return New ActivityData2021(True, False, 2, 22 / 200, 0, False, False, 0, False, 0, False, "Prison_Plant", 0, 200, 200, "7C8A83A3A802472B149BAB2B6DC7866F1D3AF60F")
            Case 1235
                ' Prison_WkshpSS
                Return New ActivityData2021(True, False, 2, 0.048125, 0, False, False, 1, True, 1, False, "Prison_WkshpSS", 0.12, 300, 500, "6F22F9D00601C0075B9B20A9821BFB95BC905BA1") 'different from v4.1 due to exclusion of 'nonstymulating' uplighter lamps.
            ' Uses 2 as the third argument where Ware_IndProcess uses 3, although the other flags
            ' match.
            Case 1236
                ' Prison_IndProcess
                Return New ActivityData2021(True, True, 2, 0.01375, 0, True, False, 2, True, 1, True, "Prison_IndProcess", 0, 0, 0, "C6789A686A5F90B159077E15CC7059A2B5DA03ED")
            Case 1237
                ' Prison_Laund
                Return New ActivityData2021(False, False, 2, 0.085555556, 0, False, False, 1, False, 0, False, "Prison_Laund", 0, 300, 300, "FBC27AF8255F764C5EA24EA9CAF840EE451D02AD")
            Case 1238
                ' Prison_FitGym
                Return New ActivityData2021(False, True, 2, 0.17, 0, False, False, 1, False, 1, False, "Prison_FitGym", 0, 300, 300, "BA8FD4C82554C0250003F9199B5F7CCFCEEDACB0") 'different from v4.1 due to exclusion of 'nonstymulating' uplighter lamps.
            Case 1239
                ' Prison_ClassRm
                Return New ActivityData2021(True, False, 2, 0.183098592, 0, False, False, 1, True, 1, False, "Prison_ClassRm", 0, 300, 300, "A00677FB3919719C4622DFCE5F05298A802948C5") 'different from v4.1 due to exclusion of 'nonstymulating' uplighter lamps.
            Case 1240
                ' Prison_Office
                Return New ActivityData2021(True, False, 2, 0.093144444, 0, False, False, 1, True, 1, False, "Prison_Office", 0.12, 300, 500, "712C1E0544FB7D2D376A286838A5E478BEFC27CF") 'different from v4.1 due to exclusion of 'nonstymulating' uplighter lamps.
            Case 1241
                ' Prison_FoodPrep
                Return New ActivityData2021(False, False, 2, 0.111111111, 0, False, False, 1, False, 0, False, "Prison_FoodPrep", 0.12, 500, 500, "C4716627F72E4BB0E096A099C0A236DA4FC9FA7F") 'different from v4.1 due to exclusion of 'nonstymulating' uplighter lamps.
            Case 1242
                ' C2_Schools_Changing
                Return New ActivityData2021(False, True, 2, 0.141386861, 0, False, False, 0, False, 0, False, "C2_Schools_Changing", 0.88, 100, 100, "891B044406DA79710333760278AE07808FDD0DC5")
            Case 1243
                ' C2_Schools_Circulation
                Return New ActivityData2021(False, True, 2, 22 / 200, 0, False, False, 1, False, 0, False, "C2_Schools_Circulation", 0, 100, 100, "24449C7B8E20316470D3816A5B100C798CC99F89")
            Case 1244
                ' C2_Schools_DrySptHall
                Return New ActivityData2021(False, True, 2, 0.052724359, 0, False, False, 2, True, 1, True, "C2_Schools_DrySptHall", 0, 300, 500, "27901235DC01C9176D2957BCFC1C0C10E38A6AA1")
            Case 1245
                ' C2_Schools_EatDrink
                Return New ActivityData2021(False, True, 2, 0.162281306, 0, False, False, 1, False, 1, False, "C2_Schools_EatDrink", 0.12, 200, 200, "39DC0733211F9CF2FBE66E3A0CE122B33E77FA5A") 'different from v4.1 due to exclusion of 'nonstymulating' upligher lamps.
            Case 1246
                ' C2_Schools_FoodPrep
                Return New ActivityData2021(False, False, 2, 0.094300868, 0, False, False, 1, False, 0, False, "C2_Schools_FoodPrep", 0.12, 500, 500, "FE599A4A7A80A2410C8FD64661F863A4C9910F7C")
            Case 1247
                ' C2_Schools_Lecture
                Return New ActivityData2021(True, True, 2, 0.218309859, 0, False, False, 1, False, 1, False, "C2_Schools_Lecture", 0, 300, 300, "FE75EBA536AE9F0442454E7C690ECB19D5F96197")
            Case 1248
                ' C2_Schools_HighDensIT
                Return New ActivityData2021(True, False, 2, 0.218309859, 0, False, False, 1, True, 1, False, "C2_Schools_HighDensIT", 0.12, 300, 300, "3B844C8D6A48ED00DFB24742FF6A4EA0CAA5CDFF")
            Case 1249
                ' C2_Schools_Lab
                Return New ActivityData2021(True, False, 2, 0.209859155, 0, False, False, 1, True, 1, False, "C2_Schools_Lab", 0, 500, 500, "35E79CDC1FEB8917EB569FFB5F375DC6544CBBB6")
            Case 1250
                ' C2_Schools_Plant
                Return New ActivityData2021(True, False, 2, 22 / 200, 0, False, False, 0, False, 0, False, "C2_Schools_Plant", 0, 200, 200, "5160B8B7F372D7E986FE56539793F3427A20FC52")
            Case 1251
                ' C2_Schools_Reception
                Return New ActivityData2021(False, False, 2, 0.1155, 9, False, False, 1, False, 1, False, "C2_Schools_Reception", 0, 300, 300, "7D8641D080B223A17DFB2D5D361B8832948FE126")
            Case 1252
                ' C2_Schools_Store
                Return New ActivityData2021(True, False, 2, 0.121, 0, False, False, 0, False, 0, False, "C2_Schools_Store", 0, 100, 100, "DDD6553675C6DCFE854099A23C421A4A22A59413") 'different from v4.1 due to exclusion of 'nonstymulating' uplighter lamps.
            Case 1253
                ' C2_Schools_Swim
                Return New ActivityData2021(False, True, 2, 0.14577957, 0, False, False, 1, False, 1, False, "C2_Schools_Swim", 0, 300, 300, "19E57E82802F2323A2A8FF2420EFBBDE342FA7BC") 'different from v4.1 due to exclusion of 'nonstymulating' uplighter lamps.
            Case 1254
                ' C2_Schools_Toilet
                Return New ActivityData2021(False, False, 2, 11 / 100, 0, False, False, 1, False, 0, False, "C2_Schools_Toilet", 0, 100, 100, "19E39446E704A93EA4EDF7095F029AADE694B977")
            Case 1255
                ' C2_Schools_WkshpSS
                Return New ActivityData2021(True, False, 2, 0.063259259, 0, False, False, 1, True, 1, False, "C2_Schools_WkshpSS", 0.12, 500, 500, "0D81D9DCBBBF7E95EEC0EA535A12F9267C3100F2") 'different from v4.1 due to exclusion of 'nonstymulating' uplighter lamps.
            Case 1256
                ' C2_Schools_Teaching
                Return New ActivityData2021(True, False, 2, 0.552323944, 0, False, False, 1, True, 1, False, "C2_Schools_Teaching", 0.12, 300, 300, "8E01D18D438CBCD3C9B4266E7BACF9F15C46BC07")
            Case 1257
                ' C2_Schools_Office
                Return New ActivityData2021(True, False, 2, 0.103, 0, False, False, 1, True, 1, False, "C2_Schools_Office", 0.12, 300, 300, "D961FCCA199F24266160826EE3B0EFCCED38E166") 'different from v4.1 due to exclusion of 'nonstymulating' uplighter lamps.
            Case 1258
                ' C2_Schools_Bedroom
                Return New ActivityData2021(False, False, 1, 0.096304762, 0, False, False, 1, False, 1, False, "C2_Schools_Bedroom", 0.7, 100, 100, "82A8300E140ED1D094FF19AB2BA6808F471D9B99")
            Case 1259
                ' C2_Schools_Bath
                Return New ActivityData2021(False, False, 2, 0.231578947, 0, False, False, 1, False, 0, False, "C2_Schools_Bath", 0, 200, 200, "3FE5C57528A780B1D9B01771C5FCC43C6CC3351D")
            Case 1260
                ' C2_Schools_CommunalArea
                Return New ActivityData2021(False, False, 2, 0.114162162, 0, False, False, 1, False, 0, False, "C2_Schools_CommunalArea", 0.12, 200, 200, "0D9C766FC201D945671895B8BB0A24F0F0F82E0D") 'different from v4.1 due to exclusion of 'nonstymulating' uplighter lamps.
            Case 1261
                ' C2_Schools_Laund
                Return New ActivityData2021(False, False, 1, 0.121, 0, False, False, 1, False, 0, False, "C2_Schools_Laund", 0, 300, 300, "A8DB08BE88BF060A7144C614F2CDA9BD6191DED2")
            Case 1262
                ' C2_Uni_Bath
                Return New ActivityData2021(False, False, 2, 0.231578947, 0, False, False, 1, False, 0, False, "C2_Uni_Bath", 0, 200, 200, "66441706F319627E3E31E826D23589442D7CFB1A")
            Case 1263
                ' C2_Uni_Bed
                Return New ActivityData2021(False, False, 2, 0.120380952, 0, False, False, 1, False, 1, False, "C2_Uni_Bed", 0.7, 100, 100, "970002426407BBAF6CDD51C400425C5D9F08EE4F")
            Case 1264
                ' C2_Uni_Changing
                Return New ActivityData2021(False, True, 2, 0.133869048, 0, False, False, 0, False, 0, False, "C2_Uni_Changing", 0.88, 100, 100, "2452DCD52E739223089A0480BBFF593EBD820AF2") 'different from v4.1 due to exclusion of 'nonstymulating' uplighter lamps.
            Case 1265
                ' C2_Uni_Circulation
                Return New ActivityData2021(False, True, 2, 0.106474359, 0, False, False, 1, False, 0, False, "C2_Uni_Circulation", 0, 100, 100, "451C30678498DCF6055607D60A5234E003AF846F") 'different from v4.1 due to exclusion of 'nonstymulating' uplighter lamps.
            Case 1266
                ' Uni_ClassRm
                Return New ActivityData2021(True, False, 2, 0.203424658, 0, False, False, 1, True, 1, False, "Uni_ClassRm", 0, 300, 300, "F11FA27F88051C6CD822893E8B4E21AFB753D860") 'different from v4.1 due to exclusion of 'nonstymulating' uplighter lamps.
            Case 1267
                ' C2_Uni_CommunalArea
                Return New ActivityData2021(False, False, 2, 0.114162162, 0, False, False, 1, False, 0, False, "C2_Uni_CommunalArea", 0, 200, 200, "6B9BBB6E597CEC0B6DC4CA37F4D9A69A77B4829C") 'different from v4.1 due to exclusion of 'nonstymulating' uplighter lamps.
            Case 1268
                ' C2_Uni_DrySptHall
                Return New ActivityData2021(False, True, 2, 0.053620219, 0, False, False, 2, True, 1, True, "C2_Uni_DrySptHall", 0, 300, 500, "74F9BF49256CA4A1C82AD9D9D46D3215828F09C1") 'different from v4.1 due to exclusion of 'nonstymulating' uplighter lamps.
            Case 1269
                ' C2_Uni_EatDrink
                Return New ActivityData2021(False, True, 2, 0.206238532, 0, False, False, 1, False, 1, False, "C2_Uni_EatDrink", 0.12, 200, 200, "9DF874602A7AC00E1AC5A1238B3C8A237C860104") 'different from v4.1 due to exclusion of 'nonstymulating' uplighter lamps.
            Case 1270
                ' C2_Uni_FitGym
                Return New ActivityData2021(False, True, 2, 0.182308743, 0, False, False, 1, False, 1, False, "C2_Uni_FitGym", 0, 300, 300, "C880FB7F8B8DF9A45AC7A0A012F7D477064FEF36") 'different from v4.1 due to exclusion of 'nonstymulating' uplighter lamps.
            Case 1271
                ' C2_Uni_FoodPrep
                Return New ActivityData2021(False, False, 2, 0.095609589, 0, False, False, 1, False, 0, False, "C2_Uni_FoodPrep", 0.12, 500, 500, "822B24BC40D98AE29268C17C1690E48FC0125CF9") 'different from v4.1 due to exclusion of 'nonstymulating' uplighter lamps.
            Case 1272
                ' C2_Uni_Lecture
                Return New ActivityData2021(True, True, 2, 0.201666667, 0, False, False, 1, False, 1, False, "C2_Uni_Lecture", 0, 300, 300, "B5A2B8E848B00492EE3E960A10A7EE2AD1D0E89C") 'different from v4.1 due to exclusion of 'nonstymulating' uplighter lamps.
            Case 1273
                ' C2_Uni_HighDensIT
                Return New ActivityData2021(True, False, 2, 0.23125, 0, False, False, 1, True, 1, False, "C2_Uni_HighDensIT", 0.12, 300, 300, "99C611D75FE4C890A1B071FD07AEBDA4344088C3") 'different from v4.1 due to exclusion of 'nonstymulating' uplighter lamps.
            Case 1274
                ' C2_Uni_IndProcess
                Return New ActivityData2021(True, True, 2, 0.019318182, 0, True, False, 2, True, 1, True, "C2_Uni_IndProcess", 0, 0, 0, "8A81AE4FDC972A4D4B5A728E8DD1E43BA9118908") 'different from v4.1 due to exclusion of 'nonstymulating' uplighter lamps.
            Case 1275
                ' C2_Uni_Lab
                Return New ActivityData2021(True, False, 2, 0.10625, 0, False, False, 1, True, 1, False, "C2_Uni_Lab", 0.12, 500, 500, "15186CEC662C0B7B1CAFC78EE68E7A2FE5335F32") 'different from v4.1 due to exclusion of 'nonstymulating' uplighter lamps.
            Case 1276
                ' C2_Uni_Laund
                Return New ActivityData2021(False, False, 2, 0.105217391, 0, False, False, 1, False, 0, False, "C2_Uni_Laund", 0, 300, 300, "0F2A0F7FAEB421C5B4EA45FA78246C73CF6A6EDD") 'different from v4.1 due to exclusion of 'nonstymulating' uplighter lamps.
            Case 1277
                ' C2_Uni_Plant
                Return New ActivityData2021(True, False, 2, 22 / 200, 0, False, False, 0, False, 0, False, "C2_Uni_Plant", 0, 200, 200, "6C749293AFD3D82C90DE38733759729C38D79F76")
            Case 1278
                ' C2_Uni_Reception
                Return New ActivityData2021(False, False, 2, 0.1122, 9, False, False, 1, False, 1, False, "C2_Uni_Reception", 0, 300, 300, "3E0B013F8EA8BFCF942F7D9379B48ED62C2B55C8") 'different from v4.1 due to exclusion of 'nonstymulating' uplighter lamps.
            Case 1279
                ' C2_Uni_Store
                Return New ActivityData2021(True, False, 2, 0.101538462, 0, False, False, 0, False, 0, False, "C2_Uni_Store", 0, 100, 100, "80EA0BD874BBFEE3A5EB54095697B03494C14FF7") 'different from v4.1 due to exclusion of 'nonstymulating' uplighter lamps, and .
            Case 1280
                ' C2_Uni_Swim
                Return New ActivityData2021(False, True, 2, 0.180664794, 0, False, False, 1, False, 1, False, "C2_Uni_Swim", 0, 300, 300, "3E5F98D5F1E33A9F2E5E18FBC5391AD825AFFAD2") 'different from v4.1 due to exclusion of 'nonstymulating' uplighter lamps.
            Case 1281
                ' C2_Uni_Tea
                Return New ActivityData2021(False, False, 2, 0.1122, 0, False, False, 1, False, 0, False, "C2_Uni_Tea", 0, 200, 200, "50B8BA0ADFEE9A1BD7452A835E56B93E25B60401") 'different from v4.1 due to exclusion of 'nonstymulating' uplighter lamps.
            Case 1282
                ' C2_Uni_Toilet
                Return New ActivityData2021(False, False, 2, 0.106474359, 0, False, False, 1, False, 0, False, "C2_Uni_Toilet", 0, 100, 100, "CE4432D287FD00DC9438832AEB38B0DBA265ABBC")
            Case 1283
                ' C2_Uni_WkshpSS
                Return New ActivityData2021(True, False, 2, 0.067613636, 0, False, False, 1, True, 1, False, "C2_Uni_WkshpSS", 0.12, 500, 500, "1F07C3E75031BB802E2DB02EB8EEF78DA84DA817") 'different from v4.1 due to exclusion of 'nonstymulating' uplighter lamps.
            Case 1284
                ' C2_Uni_Office
                Return New ActivityData2021(True, False, 2, 0.103, 0, False, False, 1, True, 1, False, "C2_Uni_Office", 0.12, 300, 300, "9311F1961083D32C0B547D46DB42D044A7E622B1") 'different from v4.1 due to exclusion of 'nonstymulating' uplighter lamps.
            Case 1288
                ' C1_Bath
                Return New ActivityData2021(False, False, 1, 0.258947368, 0, False, False, 1, False, 0, False, "C1_Bath", 0, 200, 200, "BA844019DF30FC4136A585DB73E40B8BF3DACDB1") 'different from v4.1 due to exclusion of 'nonstymulating' uplighter lamps.
            Case 1289
                ' Hosp_CirculationPub
                Return New ActivityData2021(False, True, 2, 85 / 400, 0, False, False, 1, False, 0, False, "Hosp_CirculationPub", 0, 100, 200, "4780A8F62D9DE01F5AE324D6E1B39BB9BD07AD09") 'different from v4.1 due to exclusion of 'nonstymulating' uplighter lamps.
            ' The car park rows (1290, 1293, 1295, 1296) all have 0 as the eighth argument. The
            ' three CarPark_CarPark style rows use 75, 75 and the smallest nonzero ratios, from
            ' 0.0043 to 0.0059.
            Case 1290
                ' CarPark_Circulation
                Return New ActivityData2021(False, True, 2, 0.058566667, 0, False, False, 0, False, 0, False, "CarPark_Circulation", 0, 100, 100, "5624BD98708C37EABC1DE7971DAB02C928383A74") 'different from v4.1 due to exclusion of 'nonstymulating' uplighter lamps.
            Case 1291
                ' CarPark_Plant
                Return New ActivityData2021(True, False, 2, 22 / 200, 0, False, False, 0, False, 0, False, "CarPark_Plant", 0, 200, 200, "7973306293BBEC697D0803A5F2F5241830006DF1") 'different from v4.1 due to exclusion of 'nonstymulating' uplighter lamps.
            Case 1292
                ' CarPark_Toilet
                Return New ActivityData2021(False, False, 2, 0.0605, 0, False, False, 0, False, 0, False, "CarPark_Toilet", 0, 200, 200, "0C3491C703D318D97E6B51739D983ED7CDE73927") 'different from v4.1 due to exclusion of 'nonstymulating' uplighter lamps.
            Case 1293
                ' CarPark_CarPark
                Return New ActivityData2021(False, True, 2, 0.005324242, 0, False, False, 0, False, 0, False, "CarPark_CarPark", 0, 75, 75, "C321DAED3357F5FC89896589E6EB0FCA1DA75B62") 'different from v4.1 due to exclusion of 'nonstymulating' uplighter lamps.
            Case 1294
                ' CarPark_Office
                Return New ActivityData2021(True, False, 2, 0.111, 0, False, False, 0, False, 1, False, "CarPark_Office", 0.12, 300, 500, "3E81D749E126322559A89A797CDD99B1DF14FBD9") 'different from v4.1 due to exclusion of 'nonstymulating' uplighter lamps.
            Case 1295
                ' A1A2_CarPark
                Return New ActivityData2021(False, True, 2, 0.004299465, 0, False, False, 0, False, 0, False, "A1A2_CarPark", 0, 75, 75, "BB0094B2F5ABB48A118F8BE6B77266F6BE2A64DC") 'different from v4.1 due to exclusion of 'nonstymulating' uplighter lamps.
            Case 1296
                ' B1_CarPark
                Return New ActivityData2021(False, True, 2, 0.005894737, 0, False, False, 0, False, 0, False, "B1_CarPark", 0, 75, 75, "2CD9321E0D430345DDF9FFB7CDD0B2DB7FFF4058") 'different from v4.1 due to exclusion of 'nonstymulating' uplighter lamps.
            ' The 22 as the fifth argument is the largest in the table. The 50, 50 pair is lower
            ' than the other sales rows' 300, 500.
            Case 1297
                ' A1A2_Display
                Return New ActivityData2021(False, True, 2, 0.0433125, 22, False, False, 1, False, 0, False, "A1A2_Display", 0, 50, 50, "66CE01906085EE73D12C69D88CC120D367BFB4F0") 'different from v4.1 due to exclusion of 'nonstymulating' uplighter lamps.
            ' TM33 and IEA 21c are the only rows with 4 as the third argument. Both have ratio 0,
            ' the sixth argument True and 0, 0 in the fourteenth and fifteenth. The two rows
            ' differ only in name and final string.
            Case 1299
                ' TM33
                Return New ActivityData2021(False, False, 4, 0, 0, True, False, 0, False, 1, False, "TM33", 0, 0, 0, "1DD1DD07BE191D93D6C984598E787990C7E360C6")
            Case 1300
                ' IEA 21c
                Return New ActivityData2021(False, False, 4, 0, 0, True, False, 0, False, 1, False, "IEA 21c", 0, 0, 0, "B2B989615CF71ECD58991E7E16383EEFC3963D54")
            Case 1301
                ' Stand_Changing_High
                Return New ActivityData2021(False, True, 2, 0.125873016, 0, False, False, 0, False, 0, False, "Stand_Changing_High", 0.88, 100, 200, "8A9564BB657071071C22970D4DFA5034AA0D6F63")
            Case 1302
                ' Misc24Hr_HeavyPlant
                Return New ActivityData2021(True, False, 2, 0.09625, 0, False, False, 0, False, 0, False, "Misc24Hr_HeavyPlant", 0, 100, 200, "8AB6C67893AE7DE031552BD1AF9945A4A652EEF8") 'different from v4.1 due to exclusion of 'nonstymulating' uplighter lamps.
            Case 1303
                ' Ware_24x7WareStore
                Return New ActivityData2021(True, True, 3, 15 / 300, 0, False, False, 2, True, 1, True, "Ware_24x7WareStore", 0.12, 100, 300, "C99C7BB616D8DEB323867ECA3A5E18AC7A0C4753")
            Case 1304
                ' Ware_24x7Office
                Return New ActivityData2021(True, False, 3, 0.095142857, 0, False, False, 1, True, 1, True, "Ware_24x7Office", 0.12, 300, 500, "6D09F2D192E9EF111A4F6AD9E02E5FE9E19574AA")
            ' 0.116875 is the v4_1d figure 140.25 / 1200. The Department Store rows pass 0 as the
            ' eighth argument. The Retail Warehouse rows below share the ratio but pass 2, True
            ' and True in the eighth, ninth and eleventh positions.
            Case 1305
                ' A1A2_DepStoreSales
                Return New ActivityData2021(False, True, 2, 0.116875, 10, False, False, 0, False, 1, False, "A1A2_DepStoreSales", 0, 300, 500, "C49AFC0CAF1D0F9D67E731D318494A0A96F6E08E") 'different from v4.1 due to exclusion of 'nonstymulating' uplighter lamps.
            Case 1306
                ' A1A2_DepStoreSalesChill
                Return New ActivityData2021(False, True, 2, 0.116875, 10, False, False, 0, False, 1, False, "A1A2_DepStoreSalesChill", 0, 300, 500, "95DB5184C38BBA45A2CE56E47C957D37EE90572E") 'different from v4.1 due to exclusion of 'nonstymulating' uplighter lamps.
            Case 1307
                ' A1A2_DepStoreSalesElectric
                Return New ActivityData2021(False, True, 2, 0.116875, 10, False, False, 0, False, 1, False, "A1A2_DepStoreSalesElectric", 0, 300, 500, "FBB3BF78A702DC79ED188A361E0B1868CF816DE9") 'different from v4.1 due to exclusion of 'nonstymulating' uplighter lamps.
            Case 1308
                ' A1A2_RetWareSales
                Return New ActivityData2021(False, True, 2, 0.116875, 10, False, False, 2, True, 1, True, "A1A2_RetWareSales", 0, 300, 500, "C228B07E258A0BE8FA074E35661E8FB0691ED0DD") 'different from v4.1 due to exclusion of 'nonstymulating' uplighter lamps.
            Case 1309
                ' A1A2_RetWareSalesChill
                Return New ActivityData2021(False, True, 2, 0.116875, 10, False, False, 2, True, 1, True, "A1A2_RetWareSalesChill", 0, 300, 500, "991F9AB67B87F5F7034E2E40B826056C27F6667D") 'different from v4.1 due to exclusion of 'nonstymulating' uplighter lamps.
            Case 1310
                ' A1A2_RetWareSalesElectric
                Return New ActivityData2021(False, True, 2, 0.116875, 10, False, False, 2, True, 1, True, "A1A2_RetWareSalesElectric", 0, 300, 500, "74A8B3FBD7223D5C19B6951784E0E9906999CF4D") 'different from v4.1 due to exclusion of 'nonstymulating' uplighter lamps.
            Case 1311
                ' Misc_24x7Office
                Return New ActivityData2021(True, False, 3, 0.095142857, 0, False, False, 1, True, 1, False, "Misc_24x7Office", 0.12, 300, 500, "7072BA895196E88415787F5997042B1B3B4D01C3")
            Case 1312
                ' Misc_24x7Circulation
                Return New ActivityData2021(False, True, 3, 0.094285714, 0, False, False, 1, False, 0, False, "Misc_24x7Circulation", 0, 100, 100, "6A2E7709DC9094CD0D78AEC08214C9F7AFEEE52C")
            Case 1313
                ' Misc_24x7Toilet
                Return New ActivityData2021(False, False, 3, 0.103714286, 0, False, False, 1, False, 0, False, "Misc_24x7Toilet", 0, 200, 200, "BE4483C8E886F43BFFF5505EE488815CA3BDB6B1") 'different from v4.1 due to exclusion of 'nonstymulating' uplighter lamps.
            ' 0.05 / 1 is simply 0.05. The division keeps the same form as the v4_1d row.
            Case 1314
                ' C1_Bedroom
                Return New ActivityData2021(False, False, 1, 0.05 / 1, 0, False, False, 1, False, 1, False, "C1_Bedroom", 0.7, 100, 100, "8EF9DBBFB889F315220D764225EA4F60862A5CDF") 'different from v4.1 due to exclusion of 'nonstymulating' ensuite battens. No limit anymore? Formula bytes suggests not, saying just 0.
            Case 1315
                ' 24x7_Reception
                Return New ActivityData2021(False, False, 2, 0.151666667, 9, False, False, 1, False, 1, False, "24x7_Reception", 0, 200, 200, "6AAF84AAD70BC039A8AC994F942A7372286D8A8B")
            Case 1316
                ' Hosp_Bed_24x7
                Return New ActivityData2021(False, False, 2, 0.104685714, 0, False, False, 1, False, 1, False, "Hosp_Bed_24x7", 0.7, 100, 300, "02C0AFB7CC2F84F16E94C75337D2EDB3908A77A6") 'different from v4.1 due to exclusion of 'nonstymulating' ensuite battens.
            ' Rows 1317 to 1320 repeat the values of D2_Changing_High and Stand_Changing_High
            ' (1187, 1301), changing only the name and the final string. ActivityLookupv4_1d has
            ' no rows for them, so a v4_1d lookup of these IDs returns Nothing.
            Case 1317
                ' D2_Changing_Medium
                Return New ActivityData2021(False, True, 2, 0.125873016, 0, False, False, 0, False, 0, False, "D2_Changing_Medium", 0.88, 100, 200, "90693AE65874785F450456905AD6144AA912C16D")
            Case 1318
                ' D2_Changing_Low
                Return New ActivityData2021(False, True, 2, 0.125873016, 0, False, False, 0, False, 0, False, "D2_Changing_Low", 0.88, 100, 200, "1A65C096F95A75166852676ED6D0AB5B653E4A6B")
            Case 1319
                ' Stand_Changing_Medium
                Return New ActivityData2021(False, True, 2, 0.125873016, 0, False, False, 0, False, 0, False, "Stand_Changing_Medium", 0.88, 100, 200, "95D6C8A4A88E57043841E004CDE49FC4DE4815C0")
            Case 1320
                ' Stand_Changing_Low
                Return New ActivityData2021(False, True, 2, 0.125873016, 0, False, False, 0, False, 0, False, "Stand_Changing_Low", 0.88, 100, 200, "2491F8CFB1B366947747B93C783744643BBEBC6D")

            ' Unlisted IDs, including gaps such as 1011, 1027 and 1298, return Nothing. Callers
            ' must test for it before reading any field.
            Case Else
                Return Nothing
        End Select

    End Function
    ''' <summary>
    ''' Six-value solar limits that do not depend on country. They cover the same fourteen locations
    ''' as the England branch of SolarLimitDataLookup2021. Any other WeatherFileEnum value returns
    ''' Nothing.
    ''' </summary>
    Public Function SolarLimitDataLookup(Weather As WeatherFileEnum) As SolarLimitData

        Select Case Weather
            Case WeatherFileEnum.Belfast
                ' The six values come in pairs, and every row keeps them. The second is the first
                ' divided by 9000, rounded to two places: 2165431.39 / 9000 = 240.60. The fourth
                ' and sixth are the third and fifth divided by 400000: 12932459.88 / 400000 =
                ' 32.33 and 16822206.69 / 400000 = 42.06. When a total changes, its partner has to
                ' change with it.
                Return New SolarLimitData(2165431.39, 240.6, 12932459.88, 32.33, 16822206.69, 42.06)
            Case WeatherFileEnum.Birmingham
                Return New SolarLimitData(2222982.19, 247, 13300694.23, 33.25, 17321684.39, 43.3)
            Case WeatherFileEnum.Cardiff
                Return New SolarLimitData(2301489.63, 255.72, 14526163.01, 36.32, 18919384.99, 47.3)
            Case WeatherFileEnum.Edinburgh
                Return New SolarLimitData(2121799.34, 235.76, 12296082.98, 30.74, 15982337.78, 39.96)
            Case WeatherFileEnum.Glasgow
                Return New SolarLimitData(2086220.33, 231.8, 12800414.66, 32, 16636040.12, 41.59)
            Case WeatherFileEnum.Leeds
                Return New SolarLimitData(2252424.81, 250.27, 12833093.53, 32.08, 16682830.41, 41.71)
            Case WeatherFileEnum.London
                Return New SolarLimitData(2355529.26, 261.73, 13757599.25, 34.39, 17913699.68, 44.78)
            Case WeatherFileEnum.Manchester
                Return New SolarLimitData(2163617.34, 240.4, 13146924.88, 32.87, 17101610.25, 42.75)
            Case WeatherFileEnum.Newcastle
                Return New SolarLimitData(2054114.51, 228.23, 12467083.16, 31.17, 16215418.82, 40.54)
            Case WeatherFileEnum.Norwich
                Return New SolarLimitData(2419922.98, 268.88, 14100518.33, 35.25, 18330411.4, 45.83)
            Case WeatherFileEnum.Nottingham
                Return New SolarLimitData(2392874.71, 265.87, 13852668.49, 34.63, 18023422.84, 45.06)
            Case WeatherFileEnum.Plymouth
                Return New SolarLimitData(2327650.78, 258.63, 14157097.44, 35.39, 18448262.01, 46.12)
            Case WeatherFileEnum.Southampton
                Return New SolarLimitData(2241092.87, 249.01, 13827496.12, 34.57, 18008567.14, 45.02)
            Case WeatherFileEnum.Swindon
                Return New SolarLimitData(2383851.29, 264.87, 14067076.45, 35.17, 18320293.56, 45.8)
            Case Else
                Return Nothing
        End Select

    End Function

    ''' <summary>
    ''' Returns the three-value SolarLimitData used for the 2021 figures. England accepts any of the
    ''' fourteen listed locations, Wales only Cardiff and Scotland only Glasgow. Every unsupported
    ''' pair yields Nothing, and only an unknown country throws.
    ''' </summary>
    Public Function SolarLimitDataLookup2021(Weather As WeatherFileEnum, Country As RegsCountry) As SolarLimitData


        Select Case Country
            Case RegsCountry.England
                Select Case Weather
                    Case WeatherFileEnum.Belfast
                        ' In every England row the third value sits a little below the second,
                        ' e.g. Belfast 7563142 against 7657386.
                        Return New SolarLimitData(1291832, 7657386, 7563142)
                    Case WeatherFileEnum.Birmingham
                        Return New SolarLimitData(1374360, 8129241, 8031835)
                    Case WeatherFileEnum.Cardiff
                        Return New SolarLimitData(1443461, 8747890, 8641980)
                    Case WeatherFileEnum.Edinburgh
                        Return New SolarLimitData(1250569, 7037342, 6947762)
                    Case WeatherFileEnum.Glasgow
                        Return New SolarLimitData(1269693, 7510975, 7416625)
                    Case WeatherFileEnum.Leeds
                        Return New SolarLimitData(1353925, 8041553, 7942080)
                    Case WeatherFileEnum.London
                        Return New SolarLimitData(1413073, 8364639, 8262633)
                    Case WeatherFileEnum.Manchester
                        Return New SolarLimitData(1285228, 7784992, 7689906)
                    Case WeatherFileEnum.Newcastle
                        Return New SolarLimitData(1192529, 7143353, 7055695)
                    Case WeatherFileEnum.Norwich
                        Return New SolarLimitData(1471055, 8504966, 8400371)
                    Case WeatherFileEnum.Nottingham
                        Return New SolarLimitData(1370061, 7933257, 7834989)
                    Case WeatherFileEnum.Plymouth
                        Return New SolarLimitData(1457831, 8953403, 8846087)
                    Case WeatherFileEnum.Southampton
                        Return New SolarLimitData(1494281, 8946251, 8839018)
                    Case WeatherFileEnum.Swindon
                        Return New SolarLimitData(1355938, 7988802, 7892472)
                    ' Empty on purpose of the control flow. An unlisted England weather value
                    ' falls past the outer End Select to the final Return Nothing, with no dialog.
                    Case Else

                End Select
            Case RegsCountry.Wales
                Select Case Weather
                    Case WeatherFileEnum.Cardiff
                        ' The first value matches the England Cardiff row (1443461). The other two
                        ' differ: 10896670 and 9569771 against England's 8747890 and 8641980.
                        Return New SolarLimitData(1443461, 10896670, 9569771)
                    Case Else
                        ' MsgBox opens a modal dialog and holds this call until the user closes
                        ' it. Afterwards the caller still gets Nothing. Any Welsh lookup with
                        ' weather other than Cardiff therefore both interrupts the user and yields
                        ' no data.
                        MsgBox("Welsh Regulations must use Cardiff Weather Data.")
                        Return Nothing
                End Select
            Case RegsCountry.Scotland
                Select Case Weather
                    Case WeatherFileEnum.Glasgow
                        ' The first two values match the England Glasgow row (1269693, 7510975).
                        ' The third is 16598110 against England's 7416625.
                        Return New SolarLimitData(1269693, 7510975, 16598110)
                    Case Else
                        ' Same behaviour as the Welsh branch. The dialog blocks until dismissed,
                        ' then Nothing is returned for any weather other than Glasgow.
                        MsgBox("Scottish Regulations must use Glasgow Weather Data.")
                        Return Nothing
                End Select
            Case Else
                ' Any RegsCountry value other than England, Wales and Scotland throws rather than
                ' returning Nothing. A country added to the enum needs its own branch here before
                ' it can be looked up.
                Throw New NotImplementedException()
        End Select

        ' Reached only when Country is England and Weather is none of the fourteen cases listed
        ' under it. England's Case Else is empty, so execution leaves both Select blocks and ends
        ' here. That path returns Nothing without the message that the Welsh and Scottish branches
        ' show.
        Return Nothing
    End Function
End Class
