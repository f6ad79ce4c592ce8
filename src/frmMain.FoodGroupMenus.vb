Partial Friend Class frmMain
	Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Because these fields are declared WithEvents, a Handles clause on a method of this class
    ''' attaches to the menu item a field holds. Assigning another MenuItem to the field moves those
    ''' handlers to the new item. Assigning Nothing detaches them from the old one.
    ''' </summary>
    Public WithEvents Fi107 As MenuItem
    Public WithEvents Fi106 As MenuItem
    Public WithEvents Fi105 As MenuItem
    Public WithEvents Fi104 As MenuItem
    Public WithEvents Fi103 As MenuItem
    Public WithEvents Fi102 As MenuItem
    Public WithEvents Fi101 As MenuItem
    Public WithEvents Fi100 As MenuItem
    Public WithEvents Fi99 As MenuItem
    Public WithEvents Fi98 As MenuItem
    Public WithEvents Fi97 As MenuItem
    Public WithEvents Fi96 As MenuItem
    Public WithEvents Fi95 As MenuItem
    Public WithEvents Fi94 As MenuItem
    Public WithEvents Fi93 As MenuItem
    Public WithEvents Fi92 As MenuItem
    Public WithEvents Fi91 As MenuItem
    Public WithEvents Fi90 As MenuItem
    Public WithEvents Fi89 As MenuItem
    Public WithEvents Fi88 As MenuItem
    Public WithEvents Fi87 As MenuItem
    Public WithEvents Fi86 As MenuItem
    Public WithEvents Fi85 As MenuItem
    Public WithEvents Fi84 As MenuItem
    Public WithEvents Fi83 As MenuItem
    Public WithEvents Fi82 As MenuItem
    Public WithEvents Fi81 As MenuItem
    Public WithEvents Fi80 As MenuItem
    Public WithEvents Fi79 As MenuItem
    Public WithEvents Fi78 As MenuItem
    Public WithEvents Fi77 As MenuItem
    Public WithEvents Fi76 As MenuItem
    Public WithEvents Fi75 As MenuItem
    Public WithEvents Fi74 As MenuItem
    Public WithEvents Fi73 As MenuItem
    Public WithEvents Fi72 As MenuItem
    Public WithEvents Fi71 As MenuItem
    Public WithEvents Fi70 As MenuItem
    Public WithEvents Fi68 As MenuItem
    Public WithEvents Fi67 As MenuItem
    Public WithEvents Fi66 As MenuItem
    Public WithEvents Fi65 As MenuItem
    ''' <summary>
    ''' These fields are Public, but the enclosing class is Friend, so code outside this assembly
    ''' cannot reach them through the class. Within the assembly, any code holding the form can
    ''' replace one of these items, and that rewires its handlers in the same way.
    ''' </summary>
    Public WithEvents mnuCow As MenuItem
    Public WithEvents mnuInf As MenuItem
    Public WithEvents mnuCream As MenuItem
    Public WithEvents mnuYog As MenuItem
    Public WithEvents mnuEgdish As MenuItem
    Public WithEvents mnuPot As MenuItem
    Public WithEvents MnuBaby As MenuItem
    Public WithEvents mnuFish As MenuItem
    Public WithEvents mnuMeat As MenuItem
    Public WithEvents mnuMeat2 As MenuItem
    Public WithEvents mnuPoul As MenuItem
    Public WithEvents mnuGame As MenuItem
    Public WithEvents mnuFats As MenuItem
    Public WithEvents mnuBev As MenuItem
    Public WithEvents mnuAlc As MenuItem
    Public WithEvents mnuConf As MenuItem
    Public WithEvents mnuSna As MenuItem
    Public WithEvents mnuMisc As MenuItem
End Class
