Module AppLocker

    Public Function UnlockApp() As frmLock.myReturn
        Dim fr As New frmLock With {._nadpis = Lang.LNG("frmLock"), ._button = Lang.LNG("btAppUnLock"), ._label = Lang.LNG("lbPass")}
        fr.ShowDialog()
        Return fr._return
    End Function

    Public Function PassVerify() As frmLock.myReturn
        ' Checks the same AppLockPassword as UnlockApp. Only the texts differ, and they are fixed
        ' rather than taken from Lang.
        Dim fr As New frmLock With {._nadpis = "Ověření hesla", ._button = "Potvrdit", ._label = "Zadejte znovu heslo"}
        fr.ShowDialog()
        Return fr._return
    End Function

End Module
