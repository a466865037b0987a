''' <summary>
''' Values the modules share beside the ones in modMerge: the destination view of the bookmarks
''' and the program's folders under its app-data folder.
''' </summary>
Module modGlobals
    ''' <summary>
    ''' The explicit destination every bookmark gets: XYZ opens its page at the top and keeps the
    ''' reader's zoom.
    ''' </summary>
    Public AdobeExplicitDestinationType As String = "XYZ"

    ''' <summary>
    ''' The program's app-data folder, the parent of MySettingsFolder and MyProfilesFolder.
    ''' </summary>
    Public MyAppDataFolder As String = Environ("AppData") & "\SolviRa\MergeFiles"
    Public MyAlleToBackupFolder As String = MyAppDataFolder & "\Backup"
    Public MyAlleToSourceDocumentsFolder As String = MyAppDataFolder & "\Source Documents"
    Public MyAlleToTabsSettingsFolder As String = MyAppDataFolder & "\Tabs"
    Public MyDataPruneXmlFile As String = MyAppDataFolder & "\DataPrune\CaseFiles.xml"
    Public MyDataPruneBackupFolder As String = MyAppDataFolder & "\DataPrune\Backup"
    Public MyDataPruneMattersSettingsFolder As String = MyAppDataFolder & "\DataPrune\Matters"

    Public sectionsBundle As Boolean = False
    Public continuousBundle As Boolean = False
End Module
