Option Compare Text
Option Strict Off
Option Explicit On
Partial Friend Class frmMain
	Inherits System.Windows.Forms.Form
#Region "Windows Form Designer generated code "
	''' <summary>
	''' Builds the nested food-category menus and three stacked fill-docked browsers; Find Foods
	''' starts hidden.
	''' </summary>
	_
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmMain))
        Me.mnuCereals = New System.Windows.Forms.MenuItem
        Me.Fi1 = New System.Windows.Forms.MenuItem
        Me.Fi2 = New System.Windows.Forms.MenuItem
        Me.Fi3 = New System.Windows.Forms.MenuItem
        Me.Fi4 = New System.Windows.Forms.MenuItem
        Me.Fi5 = New System.Windows.Forms.MenuItem
        Me.Fi6 = New System.Windows.Forms.MenuItem
        Me.Fi7 = New System.Windows.Forms.MenuItem
        Me.Fi8 = New System.Windows.Forms.MenuItem
        Me.Fi9 = New System.Windows.Forms.MenuItem
        Me.Fi10 = New System.Windows.Forms.MenuItem
        Me.Fi11 = New System.Windows.Forms.MenuItem
        Me.Fi12 = New System.Windows.Forms.MenuItem
        Me.Fi13 = New System.Windows.Forms.MenuItem
        Me.mnuMilk = New System.Windows.Forms.MenuItem
        Me.mnuCow = New System.Windows.Forms.MenuItem
        Me.Fi14 = New System.Windows.Forms.MenuItem
        Me.Fi15 = New System.Windows.Forms.MenuItem
        Me.Fi16 = New System.Windows.Forms.MenuItem
        Me.Fi17 = New System.Windows.Forms.MenuItem
        Me.Fi18 = New System.Windows.Forms.MenuItem
        Me.Fi19 = New System.Windows.Forms.MenuItem
        Me.mnuInf = New System.Windows.Forms.MenuItem
        Me.Fi20 = New System.Windows.Forms.MenuItem
        Me.Fi21 = New System.Windows.Forms.MenuItem
        Me.Fi22 = New System.Windows.Forms.MenuItem
        Me.Fi23 = New System.Windows.Forms.MenuItem
        Me.Fi24 = New System.Windows.Forms.MenuItem
        Me.mnuCream = New System.Windows.Forms.MenuItem
        Me.Fi25 = New System.Windows.Forms.MenuItem
        Me.Fi26 = New System.Windows.Forms.MenuItem
        Me.Fi27 = New System.Windows.Forms.MenuItem
        Me.Fi28 = New System.Windows.Forms.MenuItem
        Me.Fi29 = New System.Windows.Forms.MenuItem
        Me.Fi30 = New System.Windows.Forms.MenuItem
        Me.mnuYog = New System.Windows.Forms.MenuItem
        Me.Fi31 = New System.Windows.Forms.MenuItem
        Me.Fi32 = New System.Windows.Forms.MenuItem
        Me.Fi33 = New System.Windows.Forms.MenuItem
        Me.Fi34 = New System.Windows.Forms.MenuItem
        Me.Fi35 = New System.Windows.Forms.MenuItem
        Me.Fi36 = New System.Windows.Forms.MenuItem
        Me.Fi37 = New System.Windows.Forms.MenuItem
        Me.mnuFiEgg = New System.Windows.Forms.MenuItem
        Me.Fi38 = New System.Windows.Forms.MenuItem
        Me.mnuEgdish = New System.Windows.Forms.MenuItem
        Me.Fi39 = New System.Windows.Forms.MenuItem
        Me.Fi40 = New System.Windows.Forms.MenuItem
        Me.mnuFiVeg = New System.Windows.Forms.MenuItem
        Me.mnuPot = New System.Windows.Forms.MenuItem
        Me.Fi41 = New System.Windows.Forms.MenuItem
        Me.Fi42 = New System.Windows.Forms.MenuItem
        Me.Fi43 = New System.Windows.Forms.MenuItem
        Me.Fi44 = New System.Windows.Forms.MenuItem
        Me.Fi45 = New System.Windows.Forms.MenuItem
        Me.Fi46 = New System.Windows.Forms.MenuItem
        Me.Fi47 = New System.Windows.Forms.MenuItem
        Me.Fi48 = New System.Windows.Forms.MenuItem
        Me.Fi49 = New System.Windows.Forms.MenuItem
        Me.mnuFiFruit = New System.Windows.Forms.MenuItem
        Me.Fi50 = New System.Windows.Forms.MenuItem
        Me.Fi51 = New System.Windows.Forms.MenuItem
        Me.Fi52 = New System.Windows.Forms.MenuItem
        Me.Fi53 = New System.Windows.Forms.MenuItem
        Me.MnuBaby = New System.Windows.Forms.MenuItem
        Me.Fi54 = New System.Windows.Forms.MenuItem
        Me.Fi55 = New System.Windows.Forms.MenuItem
        Me.mnuFish = New System.Windows.Forms.MenuItem
        Me.Fi56 = New System.Windows.Forms.MenuItem
        Me.Fi57 = New System.Windows.Forms.MenuItem
        Me.Fi58 = New System.Windows.Forms.MenuItem
        Me.Fi59 = New System.Windows.Forms.MenuItem
        Me.Fi60 = New System.Windows.Forms.MenuItem
        Me.mnuMeat = New System.Windows.Forms.MenuItem
        Me.mnuMeat2 = New System.Windows.Forms.MenuItem
        Me.Fi61 = New System.Windows.Forms.MenuItem
        Me.Fi62 = New System.Windows.Forms.MenuItem
        Me.Fi63 = New System.Windows.Forms.MenuItem
        Me.Fi64 = New System.Windows.Forms.MenuItem
        Me.Fi65 = New System.Windows.Forms.MenuItem
        Me.mnuPoul = New System.Windows.Forms.MenuItem
        Me.Fi66 = New System.Windows.Forms.MenuItem
        Me.Fi67 = New System.Windows.Forms.MenuItem
        Me.Fi68 = New System.Windows.Forms.MenuItem
        Me.Fi70 = New System.Windows.Forms.MenuItem
        Me.Fi71 = New System.Windows.Forms.MenuItem
        Me.Fi72 = New System.Windows.Forms.MenuItem
        Me.Fi73 = New System.Windows.Forms.MenuItem
        Me.Fi74 = New System.Windows.Forms.MenuItem
        Me.mnuGame = New System.Windows.Forms.MenuItem
        Me.Fi75 = New System.Windows.Forms.MenuItem
        Me.Fi76 = New System.Windows.Forms.MenuItem
        Me.Fi77 = New System.Windows.Forms.MenuItem
        Me.Fi78 = New System.Windows.Forms.MenuItem
        Me.Fi79 = New System.Windows.Forms.MenuItem
        Me.Fi80 = New System.Windows.Forms.MenuItem
        Me.mnuFats = New System.Windows.Forms.MenuItem
        Me.Fi81 = New System.Windows.Forms.MenuItem
        Me.Fi82 = New System.Windows.Forms.MenuItem
        Me.Fi83 = New System.Windows.Forms.MenuItem
        Me.Fi84 = New System.Windows.Forms.MenuItem
        Me.mnuBev = New System.Windows.Forms.MenuItem
        Me.Fi85 = New System.Windows.Forms.MenuItem
        Me.Fi86 = New System.Windows.Forms.MenuItem
        Me.Fi87 = New System.Windows.Forms.MenuItem
        Me.Fi88 = New System.Windows.Forms.MenuItem
        Me.mnuAlc = New System.Windows.Forms.MenuItem
        Me.Fi89 = New System.Windows.Forms.MenuItem
        Me.Fi90 = New System.Windows.Forms.MenuItem
        Me.Fi91 = New System.Windows.Forms.MenuItem
        Me.Fi92 = New System.Windows.Forms.MenuItem
        Me.Fi93 = New System.Windows.Forms.MenuItem
        Me.Fi94 = New System.Windows.Forms.MenuItem
        Me.Fi95 = New System.Windows.Forms.MenuItem
        Me.mnuConf = New System.Windows.Forms.MenuItem
        Me.Fi96 = New System.Windows.Forms.MenuItem
        Me.Fi97 = New System.Windows.Forms.MenuItem
        Me.mnuSna = New System.Windows.Forms.MenuItem
        Me.Fi98 = New System.Windows.Forms.MenuItem
        Me.Fi99 = New System.Windows.Forms.MenuItem
        Me.Fi100 = New System.Windows.Forms.MenuItem
        Me.mnuMisc = New System.Windows.Forms.MenuItem
        Me.Fi101 = New System.Windows.Forms.MenuItem
        Me.Fi102 = New System.Windows.Forms.MenuItem
        Me.Fi103 = New System.Windows.Forms.MenuItem
        Me.Fi104 = New System.Windows.Forms.MenuItem
        Me.Fi105 = New System.Windows.Forms.MenuItem
        Me.Fi106 = New System.Windows.Forms.MenuItem
        Me.Fi107 = New System.Windows.Forms.MenuItem
        Me.mnuFifoods = New System.Windows.Forms.MenuItem
        Me.mnuSearch = New System.Windows.Forms.MenuItem
        Me.MainMenu1 = New System.Windows.Forms.MainMenu(Me.components)
        Me.mnuFile = New System.Windows.Forms.MenuItem
        Me.openfile = New System.Windows.Forms.MenuItem
        Me.savefile = New System.Windows.Forms.MenuItem
        Me.mnuExit = New System.Windows.Forms.MenuItem
        Me.mnuLearn = New System.Windows.Forms.MenuItem
        Me.mnuDieting = New System.Windows.Forms.MenuItem
        Me.bookperson = New System.Windows.Forms.MenuItem
        Me.mnuLearnAct = New System.Windows.Forms.MenuItem
        Me.mnuLearnFoods = New System.Windows.Forms.MenuItem
        Me.mnuComposition = New System.Windows.Forms.MenuItem
        Me.mnuPics = New System.Windows.Forms.MenuItem
        Me.mnuLearnEnough = New System.Windows.Forms.MenuItem
        Me.mnuHealthy = New System.Windows.Forms.MenuItem
        Me.mnuVid = New System.Windows.Forms.MenuItem
        Me.mnuPerson = New System.Windows.Forms.MenuItem
        Me.mnuAct = New System.Windows.Forms.MenuItem
        Me.mnuFoo = New System.Windows.Forms.MenuItem
        Me.mnuOutput = New System.Windows.Forms.MenuItem
        Me.mnuMic = New System.Windows.Forms.MenuItem
        Me.mnuTab = New System.Windows.Forms.MenuItem
        Me.mnuDiary = New System.Windows.Forms.MenuItem
        Me.mnuMultiple = New System.Windows.Forms.MenuItem
        Me.mnuPrint = New System.Windows.Forms.MenuItem
        Me.mnuProb = New System.Windows.Forms.MenuItem
        Me.mnuHelp = New System.Windows.Forms.MenuItem
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.SaveFileDialog1 = New System.Windows.Forms.SaveFileDialog
        Me.OpenFileDialog1 = New System.Windows.Forms.OpenFileDialog
        Me.WebBrowser1 = New System.Windows.Forms.WebBrowser
        Me.WebBrowser2 = New System.Windows.Forms.WebBrowser
        Me.WebBrowser3 = New System.Windows.Forms.WebBrowser
        Me.SuspendLayout()
        '
        'mnuCereals
        '
        Me.mnuCereals.Index = 1
        Me.mnuCereals.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.Fi1, Me.Fi2, Me.Fi3, Me.Fi4, Me.Fi5, Me.Fi6, Me.Fi7, Me.Fi8, Me.Fi9, Me.Fi10, Me.Fi11, Me.Fi12, Me.Fi13})
        Me.mnuCereals.Text = "Cereals and cereal products"
        '
        'Fi1
        '
        Me.Fi1.Index = 0
        Me.Fi1.Text = "Flours, grains and starches"
        '
        'Fi2
        '
        Me.Fi2.Index = 1
        Me.Fi2.Text = "Rice"
        '
        'Fi3
        '
        Me.Fi3.Index = 2
        Me.Fi3.Text = "Pasta"
        '
        'Fi4
        '
        Me.Fi4.Index = 3
        Me.Fi4.Text = "Breads"
        '
        'Fi5
        '
        Me.Fi5.Index = 4
        Me.Fi5.Text = "Rolls"
        '
        'Fi6
        '
        Me.Fi6.Index = 5
        Me.Fi6.Text = "Breakfast cereals"
        '
        'Fi7
        '
        Me.Fi7.Index = 6
        Me.Fi7.Text = "Infant cereal foods"
        '
        'Fi8
        '
        Me.Fi8.Index = 7
        Me.Fi8.Text = "Biscuits"
        '
        'Fi9
        '
        Me.Fi9.Index = 8
        Me.Fi9.Text = "Cakes"
        '
        'Fi10
        '
        Me.Fi10.Index = 9
        Me.Fi10.Text = "Pastry"
        '
        'Fi11
        '
        Me.Fi11.Index = 10
        Me.Fi11.Text = "Buns and pastries"
        '
        'Fi12
        '
        Me.Fi12.Index = 11
        Me.Fi12.Text = "Puddings"
        '
        'Fi13
        '
        Me.Fi13.Index = 12
        Me.Fi13.Text = "Savouries"
        '
        'mnuMilk
        '
        Me.mnuMilk.Index = 2
        Me.mnuMilk.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnuCow, Me.Fi19, Me.mnuInf, Me.Fi24, Me.mnuCream, Me.Fi30, Me.mnuYog, Me.Fi34, Me.Fi35, Me.Fi36, Me.Fi37})
        Me.mnuMilk.Text = "Milk and milk products"
        '
        'mnuCow
        '
        Me.mnuCow.Index = 0
        Me.mnuCow.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.Fi14, Me.Fi15, Me.Fi16, Me.Fi17, Me.Fi18})
        Me.mnuCow.Text = "Cows milk"
        '
        'Fi14
        '
        Me.Fi14.Index = 0
        Me.Fi14.Text = "Skimmed milk"
        '
        'Fi15
        '
        Me.Fi15.Index = 1
        Me.Fi15.Text = "Semi-skimmed milk"
        '
        'Fi16
        '
        Me.Fi16.Index = 2
        Me.Fi16.Text = "Whole milk"
        '
        'Fi17
        '
        Me.Fi17.Index = 3
        Me.Fi17.Text = "Channel Island milk"
        '
        'Fi18
        '
        Me.Fi18.Index = 4
        Me.Fi18.Text = "Processed milks"
        '
        'Fi19
        '
        Me.Fi19.Index = 1
        Me.Fi19.Text = "Other milks"
        '
        'mnuInf
        '
        Me.mnuInf.Index = 2
        Me.mnuInf.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.Fi20, Me.Fi21, Me.Fi22, Me.Fi23})
        Me.mnuInf.Text = "Infant formulas"
        '
        'Fi20
        '
        Me.Fi20.Index = 0
        Me.Fi20.Text = "Whey-based modified milks"
        '
        'Fi21
        '
        Me.Fi21.Index = 1
        Me.Fi21.Text = "Non-whey-based modified milks"
        '
        'Fi22
        '
        Me.Fi22.Index = 2
        Me.Fi22.Text = "Soya-based modified milks"
        '
        'Fi23
        '
        Me.Fi23.Index = 3
        Me.Fi23.Text = "Follow-on formulas"
        '
        'Fi24
        '
        Me.Fi24.Index = 3
        Me.Fi24.Text = "Milk-based drinks"
        '
        'mnuCream
        '
        Me.mnuCream.Index = 4
        Me.mnuCream.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.Fi25, Me.Fi26, Me.Fi27, Me.Fi28, Me.Fi29})
        Me.mnuCream.Text = "Creams"
        '
        'Fi25
        '
        Me.Fi25.Index = 0
        Me.Fi25.Text = "Fresh creams (pasteurised)"
        '
        'Fi26
        '
        Me.Fi26.Index = 1
        Me.Fi26.Text = "Frozen creams (pasteurised)"
        '
        'Fi27
        '
        Me.Fi27.Index = 2
        Me.Fi27.Text = "Sterilised creams"
        '
        'Fi28
        '
        Me.Fi28.Index = 3
        Me.Fi28.Text = "UHT creams"
        '
        'Fi29
        '
        Me.Fi29.Index = 4
        Me.Fi29.Text = "Imitation creams"
        '
        'Fi30
        '
        Me.Fi30.Index = 5
        Me.Fi30.Text = "Cheeses"
        '
        'mnuYog
        '
        Me.mnuYog.Index = 6
        Me.mnuYog.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.Fi31, Me.Fi32, Me.Fi33})
        Me.mnuYog.Text = "Yoghurts"
        '
        'Fi31
        '
        Me.Fi31.Index = 0
        Me.Fi31.Text = "Whole milk yoghurts"
        '
        'Fi32
        '
        Me.Fi32.Index = 1
        Me.Fi32.Text = "Low fat yoghurts"
        '
        'Fi33
        '
        Me.Fi33.Index = 2
        Me.Fi33.Text = "Other yoghurts"
        '
        'Fi34
        '
        Me.Fi34.Index = 7
        Me.Fi34.Text = "Ice creams"
        '
        'Fi35
        '
        Me.Fi35.Index = 8
        Me.Fi35.Text = "Puddings and chilled desserts"
        '
        'Fi36
        '
        Me.Fi36.Index = 9
        Me.Fi36.Text = "Butter and fats (see also oils)"
        '
        'Fi37
        '
        Me.Fi37.Index = 10
        Me.Fi37.Text = "Savoury dishes and sauces"
        '
        'mnuFiEgg
        '
        Me.mnuFiEgg.Index = 3
        Me.mnuFiEgg.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.Fi38, Me.mnuEgdish})
        Me.mnuFiEgg.Text = "Eggs and dishes"
        '
        'Fi38
        '
        Me.Fi38.Index = 0
        Me.Fi38.Text = "Eggs"
        '
        'mnuEgdish
        '
        Me.mnuEgdish.Index = 1
        Me.mnuEgdish.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.Fi39, Me.Fi40})
        Me.mnuEgdish.Text = "Egg dishes"
        '
        'Fi39
        '
        Me.Fi39.Index = 0
        Me.Fi39.Text = "Savoury egg dishes"
        '
        'Fi40
        '
        Me.Fi40.Index = 1
        Me.Fi40.Text = "Sweet egg dishes"
        '
        'mnuFiVeg
        '
        Me.mnuFiVeg.Index = 4
        Me.mnuFiVeg.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnuPot, Me.Fi45, Me.Fi46, Me.Fi47, Me.Fi48, Me.Fi49})
        Me.mnuFiVeg.Text = "Vegetables"
        '
        'mnuPot
        '
        Me.mnuPot.Index = 0
        Me.mnuPot.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.Fi41, Me.Fi42, Me.Fi43, Me.Fi44})
        Me.mnuPot.Text = "Potatoes"
        '
        'Fi41
        '
        Me.Fi41.Index = 0
        Me.Fi41.Text = "Early potatoes"
        '
        'Fi42
        '
        Me.Fi42.Index = 1
        Me.Fi42.Text = "Main crop potatoes"
        '
        'Fi43
        '
        Me.Fi43.Index = 2
        Me.Fi43.Text = "Chipped old potatoes"
        '
        'Fi44
        '
        Me.Fi44.Index = 3
        Me.Fi44.Text = "Potato products"
        '
        'Fi45
        '
        Me.Fi45.Index = 1
        Me.Fi45.Text = "Beans and lentils"
        '
        'Fi46
        '
        Me.Fi46.Index = 2
        Me.Fi46.Text = "Peas"
        '
        'Fi47
        '
        Me.Fi47.Index = 3
        Me.Fi47.Text = "Vegetables, general"
        '
        'Fi48
        '
        Me.Fi48.Index = 4
        Me.Fi48.Text = "Vegetables, dried"
        '
        'Fi49
        '
        Me.Fi49.Index = 5
        Me.Fi49.Text = "Vegetable dishes"
        '
        'mnuFiFruit
        '
        Me.mnuFiFruit.Index = 5
        Me.mnuFiFruit.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.Fi50, Me.Fi51})
        Me.mnuFiFruit.Text = "Fruit"
        '
        'Fi50
        '
        Me.Fi50.Index = 0
        Me.Fi50.Text = "Fruit, general"
        '
        'Fi51
        '
        Me.Fi51.Index = 1
        Me.Fi51.Text = "Fruit juices"
        '
        'Fi52
        '
        Me.Fi52.Index = 6
        Me.Fi52.Text = "Nuts and seeds, general"
        '
        'Fi53
        '
        Me.Fi53.Index = 7
        Me.Fi53.Text = "Herbs and spices"
        '
        'MnuBaby
        '
        Me.MnuBaby.Index = 8
        Me.MnuBaby.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.Fi54, Me.Fi55})
        Me.MnuBaby.Text = "Baby foods"
        '
        'Fi54
        '
        Me.Fi54.Index = 0
        Me.Fi54.Text = "Baby foods, granulated/powder"
        '
        'Fi55
        '
        Me.Fi55.Index = 1
        Me.Fi55.Text = "Baby foods, canned/bottled"
        '
        'mnuFish
        '
        Me.mnuFish.Index = 9
        Me.mnuFish.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.Fi56, Me.Fi57, Me.Fi58, Me.Fi59, Me.Fi60})
        Me.mnuFish.Text = "Fish and fish products"
        '
        'Fi56
        '
        Me.Fi56.Index = 0
        Me.Fi56.Text = "White fish"
        '
        'Fi57
        '
        Me.Fi57.Index = 1
        Me.Fi57.Text = "Fatty fish"
        '
        'Fi58
        '
        Me.Fi58.Index = 2
        Me.Fi58.Text = "Crustacea"
        '
        'Fi59
        '
        Me.Fi59.Index = 3
        Me.Fi59.Text = "Molluscs"
        '
        'Fi60
        '
        Me.Fi60.Index = 4
        Me.Fi60.Text = "Fish products and dishes"
        '
        'mnuMeat
        '
        Me.mnuMeat.Index = 10
        Me.mnuMeat.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnuMeat2, Me.mnuPoul, Me.mnuGame, Me.Fi78, Me.Fi79, Me.Fi80})
        Me.mnuMeat.Text = "Meat and meat products"
        '
        'mnuMeat2
        '
        Me.mnuMeat2.Index = 0
        Me.mnuMeat2.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.Fi61, Me.Fi62, Me.Fi63, Me.Fi64, Me.Fi65})
        Me.mnuMeat2.Text = "Meat"
        '
        'Fi61
        '
        Me.Fi61.Index = 0
        Me.Fi61.Text = "Bacon"
        '
        'Fi62
        '
        Me.Fi62.Index = 1
        Me.Fi62.Text = "Beef"
        '
        'Fi63
        '
        Me.Fi63.Index = 2
        Me.Fi63.Text = "Lamb"
        '
        'Fi64
        '
        Me.Fi64.Index = 3
        Me.Fi64.Text = "Pork"
        '
        'Fi65
        '
        Me.Fi65.Index = 4
        Me.Fi65.Text = "Veal"
        '
        'mnuPoul
        '
        Me.mnuPoul.Index = 1
        Me.mnuPoul.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.Fi66, Me.Fi67, Me.Fi68, Me.Fi70, Me.Fi71, Me.Fi72, Me.Fi73, Me.Fi74})
        Me.mnuPoul.Text = "Poultry"
        '
        'Fi66
        '
        Me.Fi66.Index = 0
        Me.Fi66.Text = "Chicken"
        '
        'Fi67
        '
        Me.Fi67.Index = 1
        Me.Fi67.Text = "Duck"
        '
        'Fi68
        '
        Me.Fi68.Index = 2
        Me.Fi68.Text = "Goose"
        '
        'Fi70
        '
        Me.Fi70.Index = 3
        Me.Fi70.Text = "Grouse"
        '
        'Fi71
        '
        Me.Fi71.Index = 4
        Me.Fi71.Text = "Partridge"
        '
        'Fi72
        '
        Me.Fi72.Index = 5
        Me.Fi72.Text = "Pheasant"
        '
        'Fi73
        '
        Me.Fi73.Index = 6
        Me.Fi73.Text = "Pigeon"
        '
        'Fi74
        '
        Me.Fi74.Index = 7
        Me.Fi74.Text = "Turkey"
        '
        'mnuGame
        '
        Me.mnuGame.Index = 2
        Me.mnuGame.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.Fi75, Me.Fi76, Me.Fi77})
        Me.mnuGame.Text = "Game"
        '
        'Fi75
        '
        Me.Fi75.Index = 0
        Me.Fi75.Text = "Hare"
        '
        'Fi76
        '
        Me.Fi76.Index = 1
        Me.Fi76.Text = "Rabbit"
        '
        'Fi77
        '
        Me.Fi77.Index = 2
        Me.Fi77.Text = "Venison"
        '
        'Fi78
        '
        Me.Fi78.Index = 3
        Me.Fi78.Text = "Offal"
        '
        'Fi79
        '
        Me.Fi79.Index = 4
        Me.Fi79.Text = "Meat products"
        '
        'Fi80
        '
        Me.Fi80.Index = 5
        Me.Fi80.Text = "Meat dishes"
        '
        'mnuFats
        '
        Me.mnuFats.Index = 11
        Me.mnuFats.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.Fi81, Me.Fi82, Me.Fi83, Me.Fi84})
        Me.mnuFats.Text = "Fats and oils"
        '
        'Fi81
        '
        Me.Fi81.Index = 0
        Me.Fi81.Text = "Spreading fats"
        '
        'Fi82
        '
        Me.Fi82.Index = 1
        Me.Fi82.Text = "Animal fats"
        '
        'Fi83
        '
        Me.Fi83.Index = 2
        Me.Fi83.Text = "Oils"
        '
        'Fi84
        '
        Me.Fi84.Index = 3
        Me.Fi84.Text = "Non-animal fats"
        '
        'mnuBev
        '
        Me.mnuBev.Index = 12
        Me.mnuBev.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.Fi85, Me.Fi86, Me.Fi87, Me.Fi88})
        Me.mnuBev.Text = "Beverages"
        '
        'Fi85
        '
        Me.Fi85.Index = 0
        Me.Fi85.Text = "Powdered drinks and essences"
        '
        'Fi86
        '
        Me.Fi86.Index = 1
        Me.Fi86.Text = "Infusions"
        '
        'Fi87
        '
        Me.Fi87.Index = 2
        Me.Fi87.Text = "Carbonated drinks"
        '
        'Fi88
        '
        Me.Fi88.Index = 3
        Me.Fi88.Text = "Squash and cordials"
        '
        'mnuAlc
        '
        Me.mnuAlc.Index = 13
        Me.mnuAlc.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.Fi89, Me.Fi90, Me.Fi91, Me.Fi92, Me.Fi93, Me.Fi94})
        Me.mnuAlc.Text = "Alcoholic beverages"
        '
        'Fi89
        '
        Me.Fi89.Index = 0
        Me.Fi89.Text = "Beers"
        '
        'Fi90
        '
        Me.Fi90.Index = 1
        Me.Fi90.Text = "Ciders"
        '
        'Fi91
        '
        Me.Fi91.Index = 2
        Me.Fi91.Text = "Wines"
        '
        'Fi92
        '
        Me.Fi92.Index = 3
        Me.Fi92.Text = "Fortified wines"
        '
        'Fi93
        '
        Me.Fi93.Index = 4
        Me.Fi93.Text = "Liqueurs"
        '
        'Fi94
        '
        Me.Fi94.Index = 5
        Me.Fi94.Text = "Spirits"
        '
        'Fi95
        '
        Me.Fi95.Index = 14
        Me.Fi95.Text = "Sugars, syrups and preserves"
        '
        'mnuConf
        '
        Me.mnuConf.Index = 15
        Me.mnuConf.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.Fi96, Me.Fi97})
        Me.mnuConf.Text = "Confectionery"
        '
        'Fi96
        '
        Me.Fi96.Index = 0
        Me.Fi96.Text = "Chocolate confectionery"
        '
        'Fi97
        '
        Me.Fi97.Index = 1
        Me.Fi97.Text = "Non-chocolate confectionery"
        '
        'mnuSna
        '
        Me.mnuSna.Index = 16
        Me.mnuSna.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.Fi98, Me.Fi99, Me.Fi100})
        Me.mnuSna.Text = "Savoury snacks"
        '
        'Fi98
        '
        Me.Fi98.Index = 0
        Me.Fi98.Text = "Potato-based snacks"
        '
        'Fi99
        '
        Me.Fi99.Index = 1
        Me.Fi99.Text = "Potato and mixed cereal snacks"
        '
        'Fi100
        '
        Me.Fi100.Index = 2
        Me.Fi100.Text = "Non-potato snacks"
        '
        'mnuMisc
        '
        Me.mnuMisc.Index = 17
        Me.mnuMisc.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.Fi101, Me.Fi102, Me.Fi103, Me.Fi104, Me.Fi105, Me.Fi106, Me.Fi107})
        Me.mnuMisc.Text = "Miscellaneous foods"
        '
        'Fi101
        '
        Me.Fi101.Index = 0
        Me.Fi101.Text = "Home made soups"
        '
        'Fi102
        '
        Me.Fi102.Index = 1
        Me.Fi102.Text = "Canned soups"
        '
        'Fi103
        '
        Me.Fi103.Index = 2
        Me.Fi103.Text = "Packet soups"
        '
        'Fi104
        '
        Me.Fi104.Index = 3
        Me.Fi104.Text = "Sauces"
        '
        'Fi105
        '
        Me.Fi105.Index = 4
        Me.Fi105.Text = "Dairy sauces"
        '
        'Fi106
        '
        Me.Fi106.Index = 5
        Me.Fi106.Text = "Pickles and chutneys"
        '
        'Fi107
        '
        Me.Fi107.Index = 6
        Me.Fi107.Text = "Miscellaneous"
        '
        'mnuFifoods
        '
        Me.mnuFifoods.Index = 5
        Me.mnuFifoods.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnuSearch, Me.mnuCereals, Me.mnuMilk, Me.mnuFiEgg, Me.mnuFiVeg, Me.mnuFiFruit, Me.Fi52, Me.Fi53, Me.MnuBaby, Me.mnuFish, Me.mnuMeat, Me.mnuFats, Me.mnuBev, Me.mnuAlc, Me.Fi95, Me.mnuConf, Me.mnuSna, Me.mnuMisc})
        Me.mnuFifoods.Text = "Find Foods"
        Me.mnuFifoods.Visible = False
        '
        'mnuSearch
        '
        Me.mnuSearch.Index = 0
        Me.mnuSearch.Text = "Compare Foods"
        '
        'MainMenu1
        '
        Me.MainMenu1.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnuFile, Me.mnuLearn, Me.mnuPerson, Me.mnuAct, Me.mnuFoo, Me.mnuFifoods, Me.mnuOutput, Me.mnuHelp})
        '
        'mnuFile
        '
        Me.mnuFile.Index = 0
        Me.mnuFile.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.openfile, Me.savefile, Me.mnuExit})
        Me.mnuFile.Text = "File"
        '
        'openfile
        '
        Me.openfile.Index = 0
        Me.openfile.Text = "Open Day File"
        '
        'savefile
        '
        Me.savefile.Index = 1
        Me.savefile.Text = "Save Day File"
        '
        'mnuExit
        '
        Me.mnuExit.Index = 2
        Me.mnuExit.Text = "Exit"
        '
        'mnuLearn
        '
        Me.mnuLearn.Index = 1
        Me.mnuLearn.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnuDieting, Me.bookperson, Me.mnuLearnAct, Me.mnuLearnFoods, Me.mnuLearnEnough, Me.mnuHealthy, Me.mnuVid})
        Me.mnuLearn.Text = "Learn"
        '
        'mnuDieting
        '
        Me.mnuDieting.Index = 0
        Me.mnuDieting.Text = "Dieting"
        '
        'bookperson
        '
        Me.bookperson.Index = 1
        Me.bookperson.Text = "Personal"
        '
        'mnuLearnAct
        '
        Me.mnuLearnAct.Index = 2
        Me.mnuLearnAct.Text = "Activity"
        '
        'mnuLearnFoods
        '
        Me.mnuLearnFoods.Index = 3
        Me.mnuLearnFoods.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnuComposition, Me.mnuPics})
        Me.mnuLearnFoods.Text = "Foods"
        '
        'mnuComposition
        '
        Me.mnuComposition.Index = 0
        Me.mnuComposition.Text = "Composition"
        '
        'mnuPics
        '
        Me.mnuPics.Index = 1
        Me.mnuPics.Text = "Portions"
        '
        'mnuLearnEnough
        '
        Me.mnuLearnEnough.Index = 4
        Me.mnuLearnEnough.Text = "Enough?"
        '
        'mnuHealthy
        '
        Me.mnuHealthy.Index = 5
        Me.mnuHealthy.Text = "Healthy Eating"
        '
        'mnuVid
        '
        Me.mnuVid.Index = 6
        Me.mnuVid.Text = "Video of Program"
        '
        'mnuPerson
        '
        Me.mnuPerson.Index = 2
        Me.mnuPerson.Text = "Personal"
        '
        'mnuAct
        '
        Me.mnuAct.Index = 3
        Me.mnuAct.Text = "Activity"
        '
        'mnuFoo
        '
        Me.mnuFoo.Index = 4
        Me.mnuFoo.Text = "Foods"
        '
        'mnuOutput
        '
        Me.mnuOutput.Index = 6
        Me.mnuOutput.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnuMic, Me.mnuTab, Me.mnuDiary, Me.mnuMultiple, Me.mnuPrint, Me.mnuProb})
        Me.mnuOutput.Text = "Output"
        '
        'mnuMic
        '
        Me.mnuMic.Index = 0
        Me.mnuMic.Text = "Enough?"
        '
        'mnuTab
        '
        Me.mnuTab.Index = 1
        Me.mnuTab.Text = "Table"
        '
        'mnuDiary
        '
        Me.mnuDiary.Index = 2
        Me.mnuDiary.Text = "Diary"
        '
        'mnuMultiple
        '
        Me.mnuMultiple.Index = 3
        Me.mnuMultiple.Text = "Multiple Day Files"
        '
        'mnuPrint
        '
        Me.mnuPrint.Index = 4
        Me.mnuPrint.Text = "Print"
        '
        'mnuProb
        '
        Me.mnuProb.Index = 5
        Me.mnuProb.Text = "Printing problems"
        '
        'mnuHelp
        '
        Me.mnuHelp.Index = 7
        Me.mnuHelp.Text = "Help"
        '
        'WebBrowser1
        '
        Me.WebBrowser1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.WebBrowser1.Location = New System.Drawing.Point(0, 0)
        Me.WebBrowser1.MinimumSize = New System.Drawing.Size(20, 20)
        Me.WebBrowser1.Name = "WebBrowser1"
        Me.WebBrowser1.Size = New System.Drawing.Size(1008, 717)
        Me.WebBrowser1.TabIndex = 0
        '
        'WebBrowser2
        '
        Me.WebBrowser2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.WebBrowser2.Location = New System.Drawing.Point(0, 0)
        Me.WebBrowser2.MinimumSize = New System.Drawing.Size(20, 20)
        Me.WebBrowser2.Name = "WebBrowser2"
        Me.WebBrowser2.Size = New System.Drawing.Size(1008, 717)
        Me.WebBrowser2.TabIndex = 1
        '
        'WebBrowser3
        '
        Me.WebBrowser3.Dock = System.Windows.Forms.DockStyle.Fill
        Me.WebBrowser3.Location = New System.Drawing.Point(0, 0)
        Me.WebBrowser3.MinimumSize = New System.Drawing.Size(20, 20)
        Me.WebBrowser3.Name = "WebBrowser3"
        Me.WebBrowser3.Size = New System.Drawing.Size(1008, 717)
        Me.WebBrowser3.TabIndex = 2
        '
        'frmMain
        '
        Me.AllowDrop = True
        Me.AutoScaleBaseSize = New System.Drawing.Size(6, 13)
        Me.BackColor = System.Drawing.Color.Silver
        Me.ClientSize = New System.Drawing.Size(1008, 717)
        Me.Controls.Add(Me.WebBrowser3)
        Me.Controls.Add(Me.WebBrowser2)
        Me.Controls.Add(Me.WebBrowser1)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.Fixed3D
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Location = New System.Drawing.Point(-4, 45)
        Me.MaximizeBox = False
        Me.Menu = Me.MainMenu1
        Me.Name = "frmMain"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "WinDiets Personal- Diet by Colours"
        Me.ResumeLayout(False)

    End Sub
#End Region
End Class
