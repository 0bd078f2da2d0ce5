''' <summary>
''' Start of RapFileLib.exe: sets the shared settings the forms read, then runs the main window.
''' </summary>
Module modMain
    Sub Main()
        gAppName_String = "AMEDASRAP"
        gVer_String = "Ver.2.10"
        gTyrSirialGrup = "A111"
        gMESH_ONOFF_FLAG = True
        ComParam = New clsComParameter
        DEF_OUTPUT_DIR = ""
        gVIEW_SET_DateTime = ""
        Application.EnableVisualStyles()
        Application.Run(New frm_main())
    End Sub
End Module
