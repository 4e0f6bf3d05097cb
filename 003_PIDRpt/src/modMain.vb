''' <summary>
''' Settings of the report: the database of the layout that PhotoID has open.
''' </summary>
Module modMain
    Public gCustomDB As String = ""

    ''' <summary>
    ''' Reads PhotoID's settings file, PhotoID.cfg in the common application data folder cut to 30
    ''' characters as PhotoID's MainInit cuts it, and sets gCustomDB to the current layout's custom
    ''' database, workspace &amp; layout &amp; "_images\" &amp; layout, as PhotoID builds it.
    ''' </summary>
    Sub SetGlobalVariables()
        Dim appDataPath As String = My.Computer.FileSystem.SpecialDirectories.AllUsersApplicationData
        If appDataPath.Length > 30 Then appDataPath = appDataPath.Substring(0, 30)

        Dim config As New clsXML
        config.XMLPath = IO.Path.Combine(appDataPath, "PhotoID.cfg")
        config.LoadXML("PhotoID", True)

        Dim workspace As String = config("Workspace")
        If workspace.Length = 0 Then workspace = IO.Path.Combine(appDataPath, "Layouts")
        If workspace.EndsWith("\") = False Then workspace += "\"

        Dim layout As String = config("Layout")
        gCustomDB = workspace & layout & "_images\" & layout
    End Sub
End Module
