''' <summary>
''' Maps numeric resource IDs to text. LoadString builds a ResourceManager over the executing
''' assembly's KB_IBLIndexMgr.ProjectResources and looks up the ID's decimal text, so ID 105 reads
''' the key "105". It creates a new manager on each call, and on any exception it shows a message
''' box and returns Nothing.
''' </summary>
Module IndexManagerConstants
    
    'added for resource file constansts
    Public Const gDRCKB_BLANKFILE As String = "about:blank"

    Public Const gID_NO_LINKID As Int16 = 101
    Public Const gID_NO_FILE As Int16 = 102
    Public Const gID_SEARCH As Int16 = 103
    Public Const gID_RELOAD As Int16 = 104
    Public Const gID_LABEL_FULLLINK As Int16 = 105
    Public Const gID_LABEL_FILEPATH As Int16 = 106
    Public Const gID_FORM_CAPTION As Int16 = 107
    Public Const gID_ENTERLINKID As Int16 = 108
    Public Const gID_LINKIDFILE_DOESNOT_EXIST As Int16 = 109

    Public Function LoadString(ByVal iResorceID As Int16) As String

        Try

            Dim oResourceManager As New Resources.ResourceManager("KB_IBLIndexMgr.ProjectResources", Reflection.Assembly.GetExecutingAssembly())
            Return oResourceManager.GetString(CStr(iResorceID))

        Catch ex As Exception

            MsgBox("IBLIndexManager - IndexManagerConstants::LoadString : " & ex.Message)

        End Try

    End Function

End Module
