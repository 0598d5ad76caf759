''' <summary>
''' User control
''' </summary>
Public Interface IUCDevice

    ''' <summary>
    ''' Download Configuration
    ''' </summary>
    Sub DownloadConfiguration()

    ''' <summary>
    ''' Upload Configuration
    ''' </summary>
    Sub UploadConfiguration()

    ''' <summary>
    ''' Update Firmware
    ''' </summary>
    Sub UpdateFirmware()

    ''' <summary>
    ''' Download Data
    ''' </summary>
    Sub DownloadData()

    ''' <summary>
    ''' Upload Data
    ''' </summary>
    Sub UploadData()

    ''' <summary>
    ''' Show Options
    ''' </summary>
    Sub ShowOptionsDialog()

    ''' <summary>
    ''' Clear Logged Data
    ''' </summary>
    Sub ClearLoggedData()

    ''' <summary>
    ''' Save Logged Data
    ''' </summary>
    Sub SaveLoggedData()

    ''' <summary>
    ''' Factory Reset
    ''' </summary>
    Sub ResetToFactory()

End Interface
