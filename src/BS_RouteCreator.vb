Imports GTA
Imports GTA.Native
Imports GTA.Math
Imports NativeUI
Imports System.Drawing
Imports System.Windows.Forms

Partial Public Class BS_RouteCreator
    Inherits Script

    ''' <summary>
    ''' Runs once when ScriptHookVDotNet loads this Script subclass. All field initializers below,
    ''' including both station lists, have already run before this body starts.
    ''' </summary>
    Sub New()

        ' Every menu is added to this pool so that one pool can process and draw all of them
        ' together.
        Me._menuPool = New MenuPool() 'new menupool instance
        ' Only the main menu uses the dedicated banner image and the (0, 0) offset. All five menus
        ' pass an empty title, so the only text each shows is its subtitle. Every image path is
        ' relative and written with backslashes.
        Me.MainMenu = New UIMenu("", "Route Creator. Choose bus line type:", New Point(0, 0), "scripts\LosSantosBusService2\Images\Banner_Route_Creator.png") 'create the main menu pointing up top (with banner)
        ' Each menu goes into the pool right after it is built, so the pool holds them in creation
        ' order: main, edit, stop type, finishing, canceling.
        _menuPool.Add(MainMenu)
        ' The other four menus share the same banner file. They are shifted 15 pixels up from the
        ' main menu's (0, 0) offset, and each has its own horizontal offset.
        Me.EditMenu = New UIMenu("", "Route Creator", New Point(0, -15), "scripts\LosSantosBusService2\Images\NoBanner.png")
        ' EditMenu keeps the main menu's x of 0. It differs from the main menu only by the 15
        ' pixel upward shift and its banner file.
        _menuPool.Add(EditMenu)
        ' StationTypeMenu is the first menu moved right, by 100 pixels. With CancelingMenu at 150
        ' and FinishingMenu at 320, none of the three shares an x position.
        Me.StationTypeMenu = New UIMenu("", "Select bus stop type:", New Point(100, -15), "scripts\LosSantosBusService2\Images\NoBanner.png")
        _menuPool.Add(StationTypeMenu)
        ' At 320 pixels, FinishingMenu has the largest horizontal offset of the five menus.
        Me.FinishingMenu = New UIMenu("", "Finish editing:", New Point(320, -15), "scripts\LosSantosBusService2\Images\NoBanner.png")
        _menuPool.Add(FinishingMenu)
        ' The subtitle ends with a space after the question mark, and that space is part of the
        ' string the menu shows.
        Me.CancelingMenu = New UIMenu("", "Are you sure you want to cancel? ", New Point(150, -15), "scripts\LosSantosBusService2\Images\NoBanner.png")
        ' CancelingMenu is the last menu pooled. Any new menu must be built and added before
        ' AddMenuItemsAll below, for the reason given there.
        _menuPool.Add(CancelingMenu)
        ' This runs only after all five menu fields are assigned and pooled, so item building
        ' never meets a menu that is still Nothing.
        Me.AddMenuItemsAll()

        ' This comes after the items are added, so each menu's selection starts from its first
        ' real item rather than an index taken while the menu was empty.
        _menuPool.RefreshIndex()

    End Sub

    ''' <summary>
    ''' origin has X and Y of 0 and Z of 300. It is in neither station list, so changing it moves no
    ''' stop.
    ''' </summary>
    Public origin As New Vector3(0, 0, 300)

    'installed bus stops
    Public MazeBankArena1 As New Vector3(-340, -1814, 23)
    ''' <summary>
    ''' Every installed stop is written with whole-number coordinates. InstalledStations lists these
    ''' fields in the same order, so MazeBankArena1 just above is position 0 and BJSmith1 is
    ''' position 1.
    ''' </summary>
    Public BJSmith1 As New Vector3(-279, -1529, 28)
    ''' <summary>
    ''' The trailing digit does not follow declaration order. FlintsAutos2 is declared here, well
    ''' before FlintsAutos1, so the 2 stop gets the lower position in InstalledStations.
    ''' </summary>
    Public FlintsAutos2 As New Vector3(-136, -1389, 30)
    Public PremiumDeluxeMotorsport1 As New Vector3(-71, -1084, 27)
    Public IAA1 As New Vector3(92, -644, 44)
    Public Alta1 As New Vector3(165, -424, 41)
    Public OeuvreGalaxy1 As New Vector3(253, -174, 58)
    Public VinewoodPlaza1 As New Vector3(223, -58, 69)
    ''' <summary>
    ''' Against SpanishAve2 at (-313, 121, 68), the differences are 4, -9 and 1, so the two are
    ''' about 9.9 units apart.
    ''' </summary>
    Public SpanishAve1 As New Vector3(-317, 130, 67)
    Public PortolaDr2 As New Vector3(-827, -7, 41)
    Public RockfordHills2 As New Vector3(-677, -21, 37)
    Public SpanishAve2 As New Vector3(-313, 121, 68)
    ''' <summary>
    ''' VinewoodPlaza1 at (223, -58, 69) is 5 and 11 away on X and Y at the same Z, about 12.1
    ''' units.
    ''' </summary>
    Public VinewoodPlaza2 As New Vector3(228, -69, 69)
    Public OeuvreGalaxy2 As New Vector3(239, -181, 56)
    Public Alta2 As New Vector3(157, -385, 42)
    Public UnionDepository2 As New Vector3(64, -652, 44)
    Public PremiumDeluxeMotorsport2 As New Vector3(-94, -1098, 26)
    Public FlintsAutos1 As New Vector3(-169, -1389, 30)
    ''' <summary>
    ''' Against BJSmith1 at (-279, -1529, 28), this stop differs by -8, 63 and 3, about 63.6 units
    ''' apart, which is still inside a 100 radius.
    ''' </summary>
    Public BJSmith2 As New Vector3(-287, -1466, 31)
    ''' <summary>
    ''' Against MazeBankArena1 at (-340, -1814, 23), the differences are 40, -29 and 2, so the two
    ''' are about 49.4 units apart. That is inside the 100 of NearbyStationsRadius but far outside
    ''' the 5 of CurrentStationRadius.
    ''' </summary>
    Public MazeBankArena2 As New Vector3(-300, -1843, 25)
    Public PacificBluffs1 As New Vector3(-2119, -242, 16)
    Public WestEclipseBlvd2 As New Vector3(-1782, -348, 44)
    Public Morningwood2 As New Vector3(-1494, -138, 51)
    Public Richman1 As New Vector3(-1426, 99, 51)
    Public GolfingSociety2 As New Vector3(-1173, 237, 66)
    Public RockfordHillsNord2 As New Vector3(-893, 220, 71)
    Public BeanMachine2 As New Vector3(-607, 254, 81)
    Public LastTrain2 As New Vector3(-361, 233, 84)
    Public EclipseLounge2 As New Vector3(-74, 249, 101)
    Public BishopsWTF2 As New Vector3(94, 225, 107)
    Public FredsStore2 As New Vector3(336, 87, 97)
    Public PillboxHill2 As New Vector3(27, -976, 28)
    Public Fleeca2 As New Vector3(170, -1032, 28)
    Public Strawberry2 As New Vector3(299, -1199, 29)
    Public Strawberry1 As New Vector3(262, -1188, 29)
    Public LegionSquare1 As New Vector3(159, -1012, 29)
    Public PillboxHill1 As New Vector3(54, -969, 28)
    Public Tsunami1 As New Vector3(353, 98, 100)
    Public VinewoodTours1 As New Vector3(102, 243, 107)
    Public WestVinewood1 As New Vector3(-118, 263, 96)
    Public LastTrain1 As New Vector3(-377, 249, 83)
    Public DMPets1 As New Vector3(-602, 270, 81)
    Public RockfordHillsNord1 As New Vector3(-886, 241, 71)
    Public GolfingSociety1 As New Vector3(-1179, 257, 66)
    Public Richman2 As New Vector3(-1447, 92, 51)
    Public Morningwood1 As New Vector3(-1511, -125, 51)
    Public WestEclipseBlvd1 As New Vector3(-1773, -326, 44)
    Public PacificBluffs2 As New Vector3(-2134, -227, 16)
    Public DelPerro1 As New Vector3(-1483, -710, 26)
    Public DelPerroPlaza2 As New Vector3(-1538, -501, 36)
    Public LifeInvader2 As New Vector3(-1083, -229, 38)
    Public RockfordHillsMiddle2 As New Vector3(-812, -88, 38)
    Public RockfordPlaza2 As New Vector3(-170, -89, 53)
    Public HarshSouls2 As New Vector3(152, -205, 54)
    Public ElginAve2 As New Vector3(296, -440, 44)
    Public Alesandro2 As New Vector3(216, -666, 38)
    Public TheEmissary2 As New Vector3(119, -934, 30)
    Public TheEmissary1 As New Vector3(145, -925, 30)
    Public Alesandro1 As New Vector3(227, -699, 36)
    Public ElginAve1 As New Vector3(312, -437, 44)
    Public Heat1 As New Vector3(178, -190, 54)
    Public RockfordPlaza1 As New Vector3(-190, -58, 51)
    Public SerenityWellness1 As New Vector3(-502, 20, 45)
    Public RockfordHills1 As New Vector3(-691, -7, 38)
    Public RockfordHillsMiddle1 As New Vector3(-925, -126, 38)
    Public LifeInvader1 As New Vector3(-1109, -225, 37)
    Public NorthRockfordDr1 As New Vector3(-1415, -406, 36)
    Public DelPerroPlaza1 As New Vector3(-1523, -466, 35)
    Public DelPerro2 As New Vector3(-1497, -719, 27)
    Public ElginHouse2 As New Vector3(-1273, -416, 34)
    Public TheArchipelago2 As New Vector3(-1040, -388, 37)
    Public Leopolds2 As New Vector3(-683, -374, 34)
    Public RockfordHillsSouth2 As New Vector3(-585, -322, 35)
    Public OccupationAve2 As New Vector3(-36, -266, 46)
    ''' <summary>
    ''' OccupationAve2 at (-36, -266, 46) is 3 and 20 away at the same height, about 20.2 units.
    ''' Stops with unrelated names can therefore lie well within 100 of each other.
    ''' </summary>
    Public CapitalBlvd1 As New Vector3(-39, -246, 46)
    Public MountZonahMedicalCenter1 As New Vector3(-521, -267, 35)
    Public RockfordHillsSouth1 As New Vector3(-595, -308, 35)
    Public TheArchipelago1 As New Vector3(-1165, -401, 35)
    Public ElginHouse1 As New Vector3(-1259, -407, 35)
    Public VonCarstenburg2 As New Vector3(-1164, -141, 39)
    ''' <summary>
    ''' Leopolds2 at (-683, -374, 34) differs from this stop by 1 on X and 1 on Y, only about 1.4
    ''' units. A 5 unit radius around either point takes in both.
    ''' </summary>
    Public Persus2 As New Vector3(-682, -375, 34)
    Public RockfordDorset2 As New Vector3(-579, -382, 35)
    ''' <summary>
    ''' Against RockfordDorset2 at (-579, -382, 35), the differences are 2 and 22 on X and Y, about
    ''' 22.1 units.
    ''' </summary>
    Public RockfordDorset1 As New Vector3(-577, -360, 35)
    Public Persus1 As New Vector3(-688, -348, 35)
    Public VonCarstenburg1 As New Vector3(-1184, -107, 40)
    Public Crastenburg1 As New Vector3(-1881, -382, 48)
    Public BayCityAve2 As New Vector3(-1757, -498, 38)
    Public BannerHotel2 As New Vector3(-1685, -570, 35)
    Public BurgerShot2 As New Vector3(-1212, -882, 13)
    Public Veldez2 As New Vector3(-694, -667, 31)
    Public TotalBankers2 As New Vector3(-601, -667, 32)
    Public SnrBuns2 As New Vector3(-508, -666, 33)
    Public FIB2 As New Vector3(117, -809, 31)
    Public TheAngels2 As New Vector3(360, -865, 29)
    Public LaMesa2 As New Vector3(824, -859, 44)
    Public ElRanchoBlvdNord2 As New Vector3(1235, -1313, 35)
    Public ElRanchoBlvd2 As New Vector3(1420, -1827, 70)
    Public ElBurroHeights1 As New Vector3(1297, -2021, 45)
    ''' <summary>
    ''' ElBurroHeights1 at (1297, -2021, 45) is 9 and 18 away at the same Z, about 20.1 units. This
    ''' pair is declared side by side, in 1-then-2 order.
    ''' </summary>
    Public ElBurroHeights2 As New Vector3(1306, -2039, 45)
    Public ElRanchoBlvd1 As New Vector3(1435, -1817, 69)
    Public ElRanchoBlvdNord1 As New Vector3(1248, -1339, 35)
    Public LaMesa1 As New Vector3(814, -842, 43)
    Public TheAngels1 As New Vector3(369, -844, 29)
    Public FIB1 As New Vector3(117, -786, 31)
    Public TotalBankers1 As New Vector3(-592, -650, 32)
    Public BurgerShot1 As New Vector3(-1229, -874, 13)
    Public BannerHotel1 As New Vector3(-1676, -551, 35)
    Public BayCityAve1 As New Vector3(-1733, -500, 38)
    Public Dashhound1 As New Vector3(386, -672, 29)
    Public LifeInvaderSouth1 As New Vector3(-1026, -295, 38)
    ''' <summary>
    ''' With LifeInvaderSouth1 at (-1026, -295, 38), the gap is 14 on X and 4 on Y, about 14.6
    ''' units.
    ''' </summary>
    Public LifeInvaderSouth2 As New Vector3(-1040, -299, 38)
    Public TenCent1 As New Vector3(409, -717, 29)
    Public OrchardvilleAve1 As New Vector3(920, -2254, 30)
    Public Pisswasser1 As New Vector3(935, -1754, 31)
    Public Fridgit1 As New Vector3(847, -1683, 29)
    Public XeroGas1 As New Vector3(286, -1294, 30)
    Public StrawberryNord1 As New Vector3(231, -1201, 29)
    Public ArcadiusBusinessCenter1 As New Vector3(-222, -591, 34)
    Public RockfordPlazaWest1 As New Vector3(-265, -275, 31)
    Public TheDungeonCrawler1 As New Vector3(-220, 208, 85)
    ''' <summary>
    ''' TheDungeonCrawler1 at (-220, 208, 85) differs by -11, 9 and 1, about 14.2 units.
    ''' </summary>
    Public TheDungeonCrawler2 As New Vector3(-231, 217, 86)
    Public RockfordPlazaWest2 As New Vector3(-294, -260, 33)
    Public ArcadiusBusinessCenter2 As New Vector3(-248, -599, 34)
    Public StrawberryNord2 As New Vector3(205, -1210, 29)
    Public XeroGas2 As New Vector3(273, -1317, 30)
    Public Fridgit2 As New Vector3(826, -1638, 30)
    Public Pisswasser2 As New Vector3(877, -1766, 30)
    Public OrchardvilleAve2 As New Vector3(914, -2222, 30)
    Public MagellanAveNorth2 As New Vector3(-1394, -950, 10)
    ''' <summary>
    ''' A Z of 3 is the lowest height of any installed stop, and only MagellanAve2 shares it.
    ''' </summary>
    Public LSPD2 As New Vector3(-1163, -956, 3)
    Public GingerSt2 As New Vector3(-795, -999, 14)
    Public DiscountStore2 As New Vector3(-561, -844, 27)
    Public GPostal2 As New Vector3(-251, -882, 31)
    Public MissionRow2 As New Vector3(265, -1061, 29)
    Public GroundAndPoundCafe2 As New Vector3(354, -1063, 29)
    Public LaMesaSouth2 As New Vector3(591, -1035, 37)
    Public MurrietaHeights2 As New Vector3(914, -1005, 36)
    ''' <summary>
    ''' MurrietaHeights2 at (914, -1005, 36) is 26, 7 and 3 away, about 27.1 units. The two are
    ''' declared one after the other, but in 2-then-1 order.
    ''' </summary>
    Public MurrietaHeights1 As New Vector3(888, -998, 33)
    Public LaMesaSouth1 As New Vector3(596, -1017, 37)
    Public PipeDownCigars1 As New Vector3(278, -1039, 29)
    Public GPostal1 As New Vector3(-239, -863, 31)
    Public ArirangPlaza1 As New Vector3(-710, -829, 23)
    Public LittleSeoul1 As New Vector3(-898, -828, 18)
    Public LSPD1 As New Vector3(-1182, -960, 4)
    Public Seagrass1 As New Vector3(-1374, -968, 9)
    Public KRAPEA2 As New Vector3(309, -765, 29)
    Public LegionSquareNord2 As New Vector3(246, -940, 29)
    Public StrawberryAve2 As New Vector3(-106, -1686, 29)
    Public NewEmpireWay2 As New Vector3(-1008, -2472, 14)
    Public LSIA2 As New Vector3(-1041, -2718, 14)
    Public DollarPills1 As New Vector3(49, -1537, 29)
    Public LegionSquareNord1 As New Vector3(278, -915, 29)
    Public VinewoodPlazaWest2 As New Vector3(530, 150, 99)
    Public PinkCageMotel2 As New Vector3(361, -221, 55)
    Public LSGC2 As New Vector3(68, -1077, 29)
    Public Ferns2 As New Vector3(61, -1312, 29)
    Public CentralLSMedicalCenter2 As New Vector3(252, -1472, 29)
    Public LSPDWest2 As New Vector3(395, -1591, 29)
    Public RoyLowensteinBlvd2 As New Vector3(228, -1893, 25)
    Public DutchLondonSt2 As New Vector3(264, -2119, 16)
    Public PopularSt2 As New Vector3(747, -2215, 29)
    ''' <summary>
    ''' A Y of -2967 is the lowest Y of all installed stops. This file declares no JetsamTerminal1.
    ''' </summary>
    Public JetsamTerminal2 As New Vector3(745, -2967, 5)
    Public PopularSt1 As New Vector3(769, -2316, 27)
    Public DutchLondonSt1 As New Vector3(281, -2107, 16)
    Public RoyLowensteinBlvd1 As New Vector3(359, -1784, 29)
    Public LSPDWest1 As New Vector3(382, -1558, 29)
    Public CentralLSMedicalCenter1 As New Vector3(281, -1467, 29)
    Public VanillaUnicorn1 As New Vector3(92, -1321, 29)
    Public WolfsInternationBeauty1 As New Vector3(81, -1090, 29)
    Public PinkCageMotel1 As New Vector3(389, -205, 58)
    Public VinewoodPlazaWest1 As New Vector3(543, 154, 99)
    Public LSTattoos1 As New Vector3(1298, -1639, 51)
    Public BilingsgateMotel1 As New Vector3(584, -1711, 29)
    Public PublicLibrary1 As New Vector3(192, -1578, 29)
    Public DavisMegaMall1 As New Vector3(-13, -1692, 28)
    Public DavisMegaMall2 As New Vector3(-41, -1721, 28)
    Public PublicLibrary2 As New Vector3(281, -1550, 29)
    Public PisswasserWest2 As New Vector3(774, -1750, 29)
    Public BilingsgateMotel2 As New Vector3(567, -1729, 29)
    Public LSTattoos2 As New Vector3(1287, -1656, 50)
    Public DesignerSlave2 As New Vector3(213, 251, 106)
    Public PopsPills2 As New Vector3(130, 6, 68)
    Public AltaSt2 As New Vector3(-33, -421, 40)
    Public ArcadiusBusinessCenterWest2 As New Vector3(-96, -612, 36)
    Public GruppeSechs2 As New Vector3(-171, -818, 31)
    Public BannerHotelNorth2 As New Vector3(-257, -1049, 27)
    Public LarrysLeanPork2 As New Vector3(-290, -1318, 31)
    Public DavisMegaMallEast2 As New Vector3(117, -1743, 29)
    Public DavisElectricals2 As New Vector3(440, -2028, 23)
    Public CarsonAve1 As New Vector3(436, -1991, 23)
    Public HerrKutzBarber1 As New Vector3(127, -1717, 29)
    Public BennysOriginalMotorWorks1 As New Vector3(-267, -1330, 31)
    Public BannerHotelNorth1 As New Vector3(-218, -1007, 29)
    Public MazeBank1 As New Vector3(-158, -847, 30)
    Public FourIntegrityWay1 As New Vector3(-77, -624, 36)
    Public AltaSt1 As New Vector3(-13, -429, 40)
    ''' <summary>
    ''' A Y of exactly 0 does not make this an unset vector, since X and Z are not 0. PopsPills2 at
    ''' (130, 6, 68) is 9 and 6 away, about 10.8 units.
    ''' </summary>
    Public PopsPills1 As New Vector3(139, 0, 68)
    Public Singletons1 As New Vector3(241, 280, 106)
    Public SnrBunsSouth2 As New Vector3(-546, -718, 33)
    Public LittleSeoulEast2 As New Vector3(-546, -1018, 23)
    Public SHoKoreanNoodleHouse2 As New Vector3(-588, -1228, 15)
    Public MazeBankArenaSouth2 As New Vector3(-167, -2108, 25)
    Public ElRanchoBlvdWest2 As New Vector3(883, -2087, 30)
    Public ElBurroHeightsWest2 As New Vector3(1203, -2078, 44)
    Public ElRanchoBlvdWest1 As New Vector3(867, -2068, 30)
    Public MazeBankArenaSouth1 As New Vector3(-253, -2120, 22)
    Public SHoKoreanNoodleHouse1 As New Vector3(-580, -1244, 13)
    Public LittleSeoulEast1 As New Vector3(-531, -1022, 23)
    Public SnrBunsSouth1 As New Vector3(-530, -726, 33)
    Public WildOatsDrEast1 As New Vector3(171, 495, 143)
    Public WildOatsDr1 As New Vector3(-257, 505, 123)
    Public DidionDr1 As New Vector3(-458, 552, 121)
    Public PicturePerfectDrive1 As New Vector3(-672, 495, 110)
    Public MadWayneThunderDr2 As New Vector3(-1088, 220, 62)
    Public SessantaNove2 As New Vector3(-675, -290, 36)
    Public Lombank2 As New Vector3(-652, -605, 33)
    Public CrastenbergHotel2 As New Vector3(-699, -1062, 14)
    Public PalominoAve2 As New Vector3(-1018, -1248, 6)
    Public MagellanAve2 As New Vector3(-1169, -1470, 3)
    Public PuertoDelSol2 As New Vector3(-1043, -1644, 4)
    Public MagellanAve1 As New Vector3(-1203, -1408, 4)
    Public TheViceroyHotel1 As New Vector3(-877, -1191, 5)
    Public PalominoAve1 As New Vector3(-705, -1087, 13)
    Public BetsyONeilPavilion1 As New Vector3(-624, -612, 33)
    Public HelgaKreppsohle1 As New Vector3(-647, -301, 35)
    Public PortolaDr1 As New Vector3(-808, -25, 38)
    Public SteeleWay1 As New Vector3(-1057, 181, 60)
    ''' <summary>
    ''' PicturePerfectDrive1 at (-672, 495, 110) is 1 and 4 away, about 4.12 units. This pair fits
    ''' inside a 5 unit radius, unlike the pair declared next.
    ''' </summary>
    Public PicturePerfectDrive2 As New Vector3(-673, 491, 110)
    ''' <summary>
    ''' Against DidionDr1 at (-458, 552, 121), the gap is 1 on X and 5 on Y, about 5.10 units, just
    ''' over a 5 unit radius.
    ''' </summary>
    Public DidionDr2 As New Vector3(-457, 547, 121)
    Public WildOatsDr2 As New Vector3(-266, 503, 121)
    Public WildOatsDrEast2 As New Vector3(201, 501, 141)
    Public NorthRockfordDrNorth2 As New Vector3(-1664, 963, 152)
    Public NorthRockfordDrMiddle2 As New Vector3(-1919, 681, 126)
    Public NorthRockfordDrSouth2 As New Vector3(-1962, 300, 88)
    Public KortzCenter2 As New Vector3(-1777, 58, 68)
    Public LasCuadras2 As New Vector3(-1474, -300, 47)
    Public CityHall2 As New Vector3(-1272, -555, 30)
    Public LSPDNorth2 As New Vector3(-1051, -801, 19)
    Public TheViceroyHotelSouth2 As New Vector3(-764, -1150, 11)
    ''' <summary>
    ''' TheViceroyHotelSouth2 at (-764, -1150, 11) is 18 and 12 away at the same Z, about 21.6
    ''' units.
    ''' </summary>
    Public BSC1 As New Vector3(-746, -1138, 11)
    Public Celltowa1 As New Vector3(-1035, -786, 18)
    Public CityHall1 As New Vector3(-1250, -548, 30)
    Public Chido1 As New Vector3(-1507, -230, 51)
    Public KortzCenter1 As New Vector3(-1700, 18, 65)
    Public NorthRockfordDrSouth1 As New Vector3(-1948, 270, 86)
    Public NorthRockfordDrMiddle1 As New Vector3(-1902, 689, 127)
    Public NorthRockfordDrNorth1 As New Vector3(-1653, 974, 152)
    Public VespucciCanals2 As New Vector3(-1211, -1216, 8)
    ''' <summary>
    ''' VespucciCanals2 at (-1211, -1216, 8) differs by 7 and 24 at the same Z, which puts the two
    ''' exactly 25 units apart.
    ''' </summary>
    Public VespucciCanals1 As New Vector3(-1204, -1192, 8)
    Public DarnellBros2 As New Vector3(777, -938, 26)
    Public LosSantosBagCo2 As New Vector3(789, -1367, 27)
    ''' <summary>
    ''' LosSantosBagCo2 at (789, -1367, 27) differs by 17, 12 and 1, about 20.8 units.
    ''' </summary>
    Public LosSantosBagCo1 As New Vector3(806, -1355, 26)
    Public PopularStNorth1 As New Vector3(784, -779, 26)
    Public StrawberrySouth2 As New Vector3(275, -1218, 29)
    Public RobsLiquor1 As New Vector3(-2980, 409, 16)
    Public BanhamCanyon1 As New Vector3(-3075, 777, 21)
    Public FortZancudo2 As New Vector3(-2363, 3429, 29)
    ''' <summary>
    ''' FortZancudo2 at (-2363, 3429, 29) is 8 and 3 away, about 8.5 units. This pair has the
    ''' largest Y values of all installed stops.
    ''' </summary>
    Public FortZancudo1 As New Vector3(-2355, 3432, 29)
    ''' <summary>
    ''' An X of -3095 is the lowest X of any installed stop. BanhamCanyon1 at (-3075, 777, 21) is 20
    ''' and 11 away, about 22.8 units.
    ''' </summary>
    Public BanhamCanyon2 As New Vector3(-3095, 766, 21)
    Public RobsLiquor2 As New Vector3(-3002, 416, 16)
    Public MarathonAv2 As New Vector3(-1479, -632, 30)
    Public MarathonAv1 As New Vector3(-1410, -571, 30)
    Public AutoRepairs1 As New Vector3(505, -1878, 27)
    Public HayesAutos1 As New Vector3(310, -1693, 30)
    Public LaVacaLoca1 As New Vector3(126, -1550, 30)
    Public SudsLawLaundromat2 As New Vector3(108, -1551, 30)
    ''' <summary>
    ''' The name is HayesAuto2, while its counterpart is HayesAutos1. With HayesAutos1 at (310,
    ''' -1693, 30), the gap is 21 and 11, about 23.7 units.
    ''' </summary>
    Public HayesAuto2 As New Vector3(289, -1682, 30)
    Public AutoRepairs2 As New Vector3(491, -1864, 28)
    ''' <summary>
    ''' A Z of 321 is the highest of any installed stop. This file declares no Galileo2.
    ''' </summary>
    Public Galileo1 As New Vector3(-318, 1206, 321)
    Public VinewoodPark2 As New Vector3(274, 1117, 219)
    ''' <summary>
    ''' VinewoodPark2 at (274, 1117, 219) differs by 2, 40 and 4, about 40.2 units.
    ''' </summary>
    Public VinewoodPark1 As New Vector3(276, 1157, 223)
    Public MirrorPark1 As New Vector3(1203, -444, 66)
    ''' <summary>
    ''' MirrorPark1 at (1203, -444, 66) is 16 and 1 away at the same Z, about 16.0 units.
    ''' </summary>
    Public MirrorPark2 As New Vector3(1187, -445, 66)
    Public EastVinewood1 As New Vector3(1023, -189, 70)
    Public EastVinewood2 As New Vector3(890, -128, 77)
    Public Burton1 As New Vector3(-350, -279, 32)
    ''' <summary>
    ''' Burton2 is both the last field declared and the last entry of InstalledStations, so a stop
    ''' added after it in both places leaves every earlier list position unchanged. With Burton1 at
    ''' (-350, -279, 32), the gap is 36, 36 and 1, about 50.9 units.
    ''' </summary>
    Public Burton2 As New Vector3(-386, -315, 33)

    'custom bus stops
    Public CustomStation1 As New Vector3(0, 0, 0)
    ''' <summary>
    ''' The Default CustomStation property maps obj(2) to this field, and each later field in turn
    ''' up to 150. The number in the name is the indexer argument, not a List position.
    ''' </summary>
    Public CustomStation2 As New Vector3(0, 0, 0)
    Public CustomStation3 As New Vector3(0, 0, 0)
    Public CustomStation4 As New Vector3(0, 0, 0)
    Public CustomStation5 As New Vector3(0, 0, 0)
    ''' <summary>
    ''' GTA.Math.Vector3 is a structure, so InstalledCustomStations below received copies of these
    ''' values when it was built. A later write to a field, through the indexer or directly, leaves
    ''' the list entry as it was.
    ''' </summary>
    Public CustomStation6 As New Vector3(0, 0, 0)
    Public CustomStation7 As New Vector3(0, 0, 0)
    Public CustomStation8 As New Vector3(0, 0, 0)
    Public CustomStation9 As New Vector3(0, 0, 0)
    Public CustomStation10 As New Vector3(0, 0, 0)
    Public CustomStation11 As New Vector3(0, 0, 0)
    Public CustomStation12 As New Vector3(0, 0, 0)
    Public CustomStation13 As New Vector3(0, 0, 0)
    Public CustomStation14 As New Vector3(0, 0, 0)
    Public CustomStation15 As New Vector3(0, 0, 0)
    Public CustomStation16 As New Vector3(0, 0, 0)
    Public CustomStation17 As New Vector3(0, 0, 0)
    Public CustomStation18 As New Vector3(0, 0, 0)
    Public CustomStation19 As New Vector3(0, 0, 0)
    Public CustomStation20 As New Vector3(0, 0, 0)
    Public CustomStation21 As New Vector3(0, 0, 0)
    Public CustomStation22 As New Vector3(0, 0, 0)
    Public CustomStation23 As New Vector3(0, 0, 0)
    Public CustomStation24 As New Vector3(0, 0, 0)
    Public CustomStation25 As New Vector3(0, 0, 0)
    Public CustomStation26 As New Vector3(0, 0, 0)
    Public CustomStation27 As New Vector3(0, 0, 0)
    Public CustomStation28 As New Vector3(0, 0, 0)
    Public CustomStation29 As New Vector3(0, 0, 0)
    Public CustomStation30 As New Vector3(0, 0, 0)
    Public CustomStation31 As New Vector3(0, 0, 0)
    Public CustomStation32 As New Vector3(0, 0, 0)
    Public CustomStation33 As New Vector3(0, 0, 0)
    Public CustomStation34 As New Vector3(0, 0, 0)
    Public CustomStation35 As New Vector3(0, 0, 0)
    Public CustomStation36 As New Vector3(0, 0, 0)
    Public CustomStation37 As New Vector3(0, 0, 0)
    Public CustomStation38 As New Vector3(0, 0, 0)
    Public CustomStation39 As New Vector3(0, 0, 0)
    Public CustomStation40 As New Vector3(0, 0, 0)
    Public CustomStation41 As New Vector3(0, 0, 0)
    Public CustomStation42 As New Vector3(0, 0, 0)
    Public CustomStation43 As New Vector3(0, 0, 0)
    Public CustomStation44 As New Vector3(0, 0, 0)
    Public CustomStation45 As New Vector3(0, 0, 0)
    Public CustomStation46 As New Vector3(0, 0, 0)
    Public CustomStation47 As New Vector3(0, 0, 0)
    Public CustomStation48 As New Vector3(0, 0, 0)
    Public CustomStation49 As New Vector3(0, 0, 0)
    ''' <summary>
    ''' No installed stop equals (0, 0, 0), so a custom slot still holding that value cannot match
    ''' any installed stop by value alone.
    ''' </summary>
    Public CustomStation50 As New Vector3(0, 0, 0)
    Public CustomStation51 As New Vector3(0, 0, 0)
    Public CustomStation52 As New Vector3(0, 0, 0)
    Public CustomStation53 As New Vector3(0, 0, 0)
    Public CustomStation54 As New Vector3(0, 0, 0)
    Public CustomStation55 As New Vector3(0, 0, 0)
    Public CustomStation56 As New Vector3(0, 0, 0)
    Public CustomStation57 As New Vector3(0, 0, 0)
    Public CustomStation58 As New Vector3(0, 0, 0)
    Public CustomStation59 As New Vector3(0, 0, 0)
    Public CustomStation60 As New Vector3(0, 0, 0)
    Public CustomStation61 As New Vector3(0, 0, 0)
    Public CustomStation62 As New Vector3(0, 0, 0)
    Public CustomStation63 As New Vector3(0, 0, 0)
    Public CustomStation64 As New Vector3(0, 0, 0)
    Public CustomStation65 As New Vector3(0, 0, 0)
    Public CustomStation66 As New Vector3(0, 0, 0)
    Public CustomStation67 As New Vector3(0, 0, 0)
    Public CustomStation68 As New Vector3(0, 0, 0)
    Public CustomStation69 As New Vector3(0, 0, 0)
    Public CustomStation70 As New Vector3(0, 0, 0)
    Public CustomStation71 As New Vector3(0, 0, 0)
    Public CustomStation72 As New Vector3(0, 0, 0)
    Public CustomStation73 As New Vector3(0, 0, 0)
    Public CustomStation74 As New Vector3(0, 0, 0)
    Public CustomStation75 As New Vector3(0, 0, 0)
    Public CustomStation76 As New Vector3(0, 0, 0)
    Public CustomStation77 As New Vector3(0, 0, 0)
    Public CustomStation78 As New Vector3(0, 0, 0)
    Public CustomStation79 As New Vector3(0, 0, 0)
    Public CustomStation80 As New Vector3(0, 0, 0)
    Public CustomStation81 As New Vector3(0, 0, 0)
    Public CustomStation82 As New Vector3(0, 0, 0)
    Public CustomStation83 As New Vector3(0, 0, 0)
    Public CustomStation84 As New Vector3(0, 0, 0)
    Public CustomStation85 As New Vector3(0, 0, 0)
    Public CustomStation86 As New Vector3(0, 0, 0)
    Public CustomStation87 As New Vector3(0, 0, 0)
    Public CustomStation88 As New Vector3(0, 0, 0)
    Public CustomStation89 As New Vector3(0, 0, 0)
    Public CustomStation90 As New Vector3(0, 0, 0)
    Public CustomStation91 As New Vector3(0, 0, 0)
    Public CustomStation92 As New Vector3(0, 0, 0)
    Public CustomStation93 As New Vector3(0, 0, 0)
    Public CustomStation94 As New Vector3(0, 0, 0)
    Public CustomStation95 As New Vector3(0, 0, 0)
    Public CustomStation96 As New Vector3(0, 0, 0)
    Public CustomStation97 As New Vector3(0, 0, 0)
    Public CustomStation98 As New Vector3(0, 0, 0)
    Public CustomStation99 As New Vector3(0, 0, 0)
    ''' <summary>
    ''' obj(100) reads this field, and at construction it supplied position 99 of
    ''' InstalledCustomStations.
    ''' </summary>
    Public CustomStation100 As New Vector3(0, 0, 0)
    Public CustomStation101 As New Vector3(0, 0, 0)
    Public CustomStation102 As New Vector3(0, 0, 0)
    Public CustomStation103 As New Vector3(0, 0, 0)
    Public CustomStation104 As New Vector3(0, 0, 0)
    Public CustomStation105 As New Vector3(0, 0, 0)
    Public CustomStation106 As New Vector3(0, 0, 0)
    Public CustomStation107 As New Vector3(0, 0, 0)
    Public CustomStation108 As New Vector3(0, 0, 0)
    Public CustomStation109 As New Vector3(0, 0, 0)
    Public CustomStation110 As New Vector3(0, 0, 0)
    Public CustomStation111 As New Vector3(0, 0, 0)
    Public CustomStation112 As New Vector3(0, 0, 0)
    Public CustomStation113 As New Vector3(0, 0, 0)
    Public CustomStation114 As New Vector3(0, 0, 0)
    Public CustomStation115 As New Vector3(0, 0, 0)
    Public CustomStation116 As New Vector3(0, 0, 0)
    Public CustomStation117 As New Vector3(0, 0, 0)
    Public CustomStation118 As New Vector3(0, 0, 0)
    Public CustomStation119 As New Vector3(0, 0, 0)
    Public CustomStation120 As New Vector3(0, 0, 0)
    Public CustomStation121 As New Vector3(0, 0, 0)
    Public CustomStation122 As New Vector3(0, 0, 0)
    Public CustomStation123 As New Vector3(0, 0, 0)
    Public CustomStation124 As New Vector3(0, 0, 0)
    Public CustomStation125 As New Vector3(0, 0, 0)
    Public CustomStation126 As New Vector3(0, 0, 0)
    Public CustomStation127 As New Vector3(0, 0, 0)
    Public CustomStation128 As New Vector3(0, 0, 0)
    Public CustomStation129 As New Vector3(0, 0, 0)
    Public CustomStation130 As New Vector3(0, 0, 0)
    Public CustomStation131 As New Vector3(0, 0, 0)
    Public CustomStation132 As New Vector3(0, 0, 0)
    Public CustomStation133 As New Vector3(0, 0, 0)
    Public CustomStation134 As New Vector3(0, 0, 0)
    Public CustomStation135 As New Vector3(0, 0, 0)
    Public CustomStation136 As New Vector3(0, 0, 0)
    Public CustomStation137 As New Vector3(0, 0, 0)
    Public CustomStation138 As New Vector3(0, 0, 0)
    Public CustomStation139 As New Vector3(0, 0, 0)
    Public CustomStation140 As New Vector3(0, 0, 0)
    Public CustomStation141 As New Vector3(0, 0, 0)
    Public CustomStation142 As New Vector3(0, 0, 0)
    Public CustomStation143 As New Vector3(0, 0, 0)
    Public CustomStation144 As New Vector3(0, 0, 0)
    Public CustomStation145 As New Vector3(0, 0, 0)
    Public CustomStation146 As New Vector3(0, 0, 0)
    Public CustomStation147 As New Vector3(0, 0, 0)
    Public CustomStation148 As New Vector3(0, 0, 0)
    Public CustomStation149 As New Vector3(0, 0, 0)
    ''' <summary>
    ''' The limit of 150 is set in three places that must agree: this last field, the highest number
    ''' the indexer tests, and the last entry of InstalledCustomStations.
    ''' </summary>
    Public CustomStation150 As New Vector3(0, 0, 0)

    'empty string
    Public line As String = ""

    'custom station adding
    Public IsAddingCustomStation As Boolean = False
    ''' <summary>
    ''' Counts from 1, the same as the CustomStation1..CustomStation150 names. List indices start at
    ''' 0.
    ''' </summary>
    Public NextCustomStationIndex As Integer = 1

    ''' <summary>
    ''' VB runs instance field initializers in declaration order. This list reads
    ''' CustomStation1..150 at that moment, so it must stay below those fields. If it moved above
    ''' them, it would be filled with default vectors. ReadOnly fixes only the list reference:
    ''' entries can still be replaced, added or removed. All 150 entries start at (0, 0, 0).
    ''' </summary>
    Public ReadOnly InstalledCustomStations As New List(Of Vector3) From {
        CustomStation1, CustomStation2, CustomStation3, CustomStation4, CustomStation5, CustomStation6, CustomStation7, CustomStation8, CustomStation9, CustomStation10, CustomStation11, CustomStation12, CustomStation13, CustomStation14, CustomStation15, CustomStation16, CustomStation17, CustomStation18, CustomStation19, CustomStation20, CustomStation21, CustomStation22, CustomStation23, CustomStation24, CustomStation25, CustomStation26, CustomStation27, CustomStation28, CustomStation29, CustomStation30, CustomStation31, CustomStation32, CustomStation33, CustomStation34, CustomStation35, CustomStation36, CustomStation37, CustomStation38, CustomStation39, CustomStation40, CustomStation41, CustomStation42, CustomStation43, CustomStation44, CustomStation45, CustomStation46, CustomStation47, CustomStation48, CustomStation49, CustomStation50, CustomStation51, CustomStation52, CustomStation53, CustomStation54, CustomStation55, CustomStation56, CustomStation57, CustomStation58, CustomStation59, CustomStation60, CustomStation61, CustomStation62, CustomStation63, CustomStation64, CustomStation65, CustomStation66, CustomStation67, CustomStation68, CustomStation69, CustomStation70, CustomStation71, CustomStation72, CustomStation73, CustomStation74, CustomStation75, CustomStation76, CustomStation77, CustomStation78, CustomStation79, CustomStation80, CustomStation81, CustomStation82, CustomStation83, CustomStation84, CustomStation85, CustomStation86, CustomStation87, CustomStation88, CustomStation89, CustomStation90, CustomStation91, CustomStation92, CustomStation93, CustomStation94, CustomStation95, CustomStation96, CustomStation97, CustomStation98, CustomStation99, CustomStation100, CustomStation101, CustomStation102, CustomStation103, CustomStation104, CustomStation105, CustomStation106, CustomStation107, CustomStation108, CustomStation109, CustomStation110, CustomStation111, CustomStation112, CustomStation113, CustomStation114, CustomStation115, CustomStation116, CustomStation117, CustomStation118, CustomStation119, CustomStation120, CustomStation121, CustomStation122, CustomStation123, CustomStation124, CustomStation125, CustomStation126, CustomStation127, CustomStation128, CustomStation129, CustomStation130, CustomStation131, CustomStation132, CustomStation133, CustomStation134, CustomStation135, CustomStation136, CustomStation137, CustomStation138, CustomStation139, CustomStation140, CustomStation141, CustomStation142, CustomStation143, CustomStation144, CustomStation145, CustomStation146, CustomStation147, CustomStation148, CustomStation149, CustomStation150}

    ''' <summary>
    ''' Built from the installed stop fields above, so it must also stay below them. Entries keep
    ''' the order written here, which matches the declaration order. Inserting or removing an entry
    ''' shifts the position of every later stop, and any stored index into this list would then
    ''' point to a different stop.
    ''' </summary>
    Public ReadOnly InstalledStations As New List(Of Vector3) From {
        MazeBankArena1, BJSmith1, FlintsAutos2, PremiumDeluxeMotorsport1, IAA1, Alta1, OeuvreGalaxy1, VinewoodPlaza1, SpanishAve1, PortolaDr2, RockfordHills2, SpanishAve2, VinewoodPlaza2, OeuvreGalaxy2, Alta2, UnionDepository2, PremiumDeluxeMotorsport2, FlintsAutos1, BJSmith2, MazeBankArena2, PacificBluffs1, WestEclipseBlvd2, Morningwood2, Richman1, GolfingSociety2, RockfordHillsNord2, BeanMachine2, LastTrain2, EclipseLounge2, BishopsWTF2, FredsStore2, PillboxHill2, Fleeca2, Strawberry2, Strawberry1, LegionSquare1, PillboxHill1, Tsunami1, VinewoodTours1, WestVinewood1, LastTrain1, DMPets1, RockfordHillsNord1, GolfingSociety1, Richman2, Morningwood1, WestEclipseBlvd1, PacificBluffs2, DelPerro1, DelPerroPlaza2, LifeInvader2, RockfordHillsMiddle2, RockfordPlaza2, HarshSouls2, ElginAve2, Alesandro2, TheEmissary2, TheEmissary1, Alesandro1, ElginAve1, Heat1, RockfordPlaza1, SerenityWellness1, RockfordHills1, RockfordHillsMiddle1, LifeInvader1, NorthRockfordDr1, DelPerroPlaza1, DelPerro2, ElginHouse2, TheArchipelago2, Leopolds2, RockfordHillsSouth2, OccupationAve2, CapitalBlvd1, MountZonahMedicalCenter1, RockfordHillsSouth1, TheArchipelago1, ElginHouse1, VonCarstenburg2, Persus2, RockfordDorset2, RockfordDorset1, Persus1, VonCarstenburg1, Crastenburg1, BayCityAve2, BannerHotel2, BurgerShot2, Veldez2, TotalBankers2, SnrBuns2, FIB2, TheAngels2, LaMesa2, ElRanchoBlvdNord2, ElRanchoBlvd2, ElBurroHeights1, ElBurroHeights2, ElRanchoBlvd1, ElRanchoBlvdNord1, LaMesa1, TheAngels1, FIB1, TotalBankers1, BurgerShot1, BannerHotel1, BayCityAve1, Dashhound1, LifeInvaderSouth1, LifeInvaderSouth2, TenCent1, OrchardvilleAve1, Pisswasser1, Fridgit1, XeroGas1, StrawberryNord1, ArcadiusBusinessCenter1, RockfordPlazaWest1, TheDungeonCrawler1, TheDungeonCrawler2, RockfordPlazaWest2, ArcadiusBusinessCenter2, StrawberryNord2, XeroGas2, Fridgit2, Pisswasser2, OrchardvilleAve2, MagellanAveNorth2, LSPD2, GingerSt2, DiscountStore2, GPostal2, MissionRow2, GroundAndPoundCafe2, LaMesaSouth2, MurrietaHeights2, MurrietaHeights1, LaMesaSouth1, PipeDownCigars1, GPostal1, ArirangPlaza1, LittleSeoul1, LSPD1, Seagrass1, KRAPEA2, LegionSquareNord2, StrawberryAve2, NewEmpireWay2, LSIA2, DollarPills1, LegionSquareNord1, VinewoodPlazaWest2, PinkCageMotel2, LSGC2, Ferns2, CentralLSMedicalCenter2, LSPDWest2, RoyLowensteinBlvd2, DutchLondonSt2, PopularSt2, JetsamTerminal2, PopularSt1, DutchLondonSt1, RoyLowensteinBlvd1, LSPDWest1, CentralLSMedicalCenter1, VanillaUnicorn1, WolfsInternationBeauty1, PinkCageMotel1, VinewoodPlazaWest1, LSTattoos1, BilingsgateMotel1, PublicLibrary1, DavisMegaMall1, DavisMegaMall2, PublicLibrary2, PisswasserWest2, BilingsgateMotel2, LSTattoos2, DesignerSlave2, PopsPills2, AltaSt2, ArcadiusBusinessCenterWest2, GruppeSechs2, BannerHotelNorth2, LarrysLeanPork2, DavisMegaMallEast2, DavisElectricals2, CarsonAve1, HerrKutzBarber1, BennysOriginalMotorWorks1, BannerHotelNorth1, MazeBank1, FourIntegrityWay1, AltaSt1, PopsPills1, Singletons1, SnrBunsSouth2, LittleSeoulEast2, SHoKoreanNoodleHouse2, MazeBankArenaSouth2, ElRanchoBlvdWest2, ElBurroHeightsWest2, ElRanchoBlvdWest1, MazeBankArenaSouth1, SHoKoreanNoodleHouse1, LittleSeoulEast1, SnrBunsSouth1, WildOatsDrEast1, WildOatsDr1, DidionDr1, PicturePerfectDrive1, MadWayneThunderDr2, SessantaNove2, Lombank2, CrastenbergHotel2, PalominoAve2, MagellanAve2, PuertoDelSol2, MagellanAve1, TheViceroyHotel1, PalominoAve1, BetsyONeilPavilion1, HelgaKreppsohle1, PortolaDr1, SteeleWay1, PicturePerfectDrive2, DidionDr2, WildOatsDr2, WildOatsDrEast2, NorthRockfordDrNorth2, NorthRockfordDrMiddle2, NorthRockfordDrSouth2, KortzCenter2, LasCuadras2, CityHall2, LSPDNorth2, TheViceroyHotelSouth2, BSC1, Celltowa1, CityHall1, Chido1, KortzCenter1, NorthRockfordDrSouth1, NorthRockfordDrMiddle1, NorthRockfordDrNorth1, VespucciCanals2, VespucciCanals1, DarnellBros2, LosSantosBagCo2, LosSantosBagCo1, PopularStNorth1, StrawberrySouth2, RobsLiquor1, BanhamCanyon1, FortZancudo2, FortZancudo1, BanhamCanyon2, RobsLiquor2, MarathonAv2, MarathonAv1, AutoRepairs1, HayesAutos1, LaVacaLoca1, SudsLawLaundromat2, HayesAuto2, AutoRepairs2, Galileo1, VinewoodPark2, VinewoodPark1, MirrorPark1, MirrorPark2, EastVinewood1, EastVinewood2, Burton1, Burton2
    }

    ''' <summary>
    ''' The constructor never assigns this, so it is still False after construction. The explicit
    ''' False is the same as the Boolean default, and that holds for every False flag below.
    ''' </summary>
    Public settingsloaded As Boolean = False
    ''' <summary>
    ''' This is empty after construction. The constructor does not set it, and the menu images above
    ''' use fixed relative paths rather than this value.
    ''' </summary>
    Public GameDirectory As String = ""

    ''' <summary>
    ''' This is the only Boolean field in the class that starts True; every other flag starts False.
    ''' </summary>
    Public PlayerWasOnFoot As Boolean = True

    ''' <summary>
    ''' This flag is declared apart from IsAddingCustomStation, and neither initializer refers to
    ''' the other, so each can change on its own.
    ''' </summary>
    Public InEditMode As Boolean = False

    ''' <summary>
    ''' This is an Integer, not an enumeration, so any Integer can be stored; 0 is only its start
    ''' value.
    ''' </summary>
    Public LineType As Integer = 0

    ''' <summary>
    ''' This starts at 0, and the constructor leaves it there even though it builds five menus.
    ''' </summary>
    Public MenuID As Integer = 0

    ''' <summary>
    ''' Each custom flag sits next to its value field: this one with CustomLCDID, IsCustomLineString
    ''' with LineString, IsCustomBusModel with BusModel. The flag and the value are stored apart, so
    ''' setting one does not change the other.
    ''' </summary>
    Public IsCustomLCD As Boolean = False
    ''' <summary>
    ''' Kept as a String, not an Integer, even though its default is numeric.
    ''' </summary>
    Public CustomLCDID As String = "1"

    Public IsCustomLineString As Boolean = False
    ''' <summary>
    ''' This starts empty, like the earlier line field, but the two are separate strings and writing
    ''' one does not change the other.
    ''' </summary>
    Public LineString As String = ""

    ''' <summary>
    ''' This starts False, so BusModel keeps its default role until the flag is set.
    ''' </summary>
    Public IsCustomBusModel As Boolean = False
    ''' <summary>
    ''' Game model name, used only when IsCustomBusModel is set. "bus" is the default model name.
    ''' </summary>
    Public BusModel As String = "bus"

    ''' <summary>
    ''' This counts from 0 like List positions, while NextCustomStationIndex counts from 1 like the
    ''' custom field names. Mixing the two needs a shift of one: NextCustomStationIndex 1 names
    ''' CustomStation1, which supplied InstalledCustomStations position 0.
    ''' </summary>
    Public NextStationIndex As Integer = 0

    ''' <summary>
    ''' Two separate terminal slots, one for each end of the line. Both start at 0, the same value
    ''' as a real first index, so 0 alone does not show whether a terminal was chosen.
    ''' </summary>
    Public TerminalStationIndex1 As Integer = 0
    ''' <summary>
    ''' This is independent of TerminalStationIndex1. Both may hold the same index, as they do at
    ''' their shared start value of 0.
    ''' </summary>
    Public TerminalStationIndex2 As Integer = 0

    ''' <summary>
    ''' The nearby radius (100) is twenty times the current-stop radius (5).
    ''' </summary>
    Public NearbyStationsRadius As Integer = 100
    ''' <summary>
    ''' This is an Integer radius, so it can only change in whole units. Of the pairs traced above,
    ''' PicturePerfectDrive at about 4.12 apart lies within 5, while DidionDr at about 5.10 does
    ''' not.
    ''' </summary>
    Public CurrentStationRadius As Integer = 5

    ''' <summary>
    ''' Starts at 0 and is kept apart from the two terminal indices.
    ''' </summary>
    Public TerminalsAdded As Integer = 0

    ''' <summary>
    ''' This starts False, so building the script object alone never turns it on.
    ''' </summary>
    Public IsForTest As Boolean = False

End Class
