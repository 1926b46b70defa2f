Module costanti

    ''' <summary>
    ''' Shown in the main window's and the Info form's titles and the Info label.
    ''' </summary>
    Public Const software_version As String = "0.20"
    Public Const software_name As String = "Zalvara SiteLocker"

    Public varPersonal As Integer = 0
    Public varObnotoDatabase As Integer = 0

    Public numeroOggetti As String = ""


End Module
