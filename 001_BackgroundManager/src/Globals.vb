' Holds the main form reference and a sync option integer as module-wide globals.
Option Explicit On
Module Globals

    Public frmMainInterface As frmBackgroundManager
    Public iSyncOption As Integer

End Module
