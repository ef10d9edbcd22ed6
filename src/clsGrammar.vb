Public Class clsGrammar
    Public Const CONTROL_GRAMMAR_FILENAME As String = "gmrControl.xml"
    Public Const ALPHANUM_GRAMMAR_FILENAME As String = "gmrAlphaNum.xml"
    Public Const SPEECHMODE_GRAMMAR_FILENAME As String = "gmrSpeechMode.xml"
    Public Const MENUMODE_GRAMMAR_FILENAME As String = "gmrMenuMode.xml"
    ''' <summary>
    ''' Shared rather than Const, so it can be reassigned at run time.
    ''' </summary>
    Public Shared GRAMMAR_FILE_PATH As String = "G:\speech_rec\rec_applnV2"

    ''' <summary>
    ''' Same file as MENUMODE_GRAMMAR_FILENAME, so command mode and menu mode load one grammar.
    ''' </summary>
    Public Const COMMANDMODE_GRAMMAR_FILENAME As String = "gmrMenuMode.xml"
    Public Const COMMANDMODE_DATA_FILENAME As String = "cmdGrmr.xml"
    Public Const COMMANDMODE_NAME As String = "CommandMode"
    Public Const COMMANDMODE_DESC As String = "You are using Command Mode. You can speak commands to me."
End Class
