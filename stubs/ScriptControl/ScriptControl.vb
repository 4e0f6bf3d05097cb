' Stand-in for the MSScriptControl script engine (a COM component that does not exist here).
' It is not an interpreter: it keeps the language and the code added, and Run only checks that
' the code declares the named procedure (Sub or Function), refusing it otherwise as the engine
' would; a procedure that is found runs no statements and returns Nothing.
' Compiled into PhotoID (PhotoID.vbproj, Compile item).
Namespace Global.MSScriptControl

    Public Class ScriptControlClass
        Private m_Code As New System.Text.StringBuilder

        Public Property Language As String = ""

        Public Sub AddCode(ByVal Code As String)
            m_Code.AppendLine(Code)
        End Sub

        Public Function Run(ByVal ProcedureName As String, ByRef Parameters As Object()) As Object
            Dim rgx As New System.Text.RegularExpressions.Regex( _
                "^\s*((Public|Private)\s+)?(Sub|Function)\s+" & _
                System.Text.RegularExpressions.Regex.Escape(ProcedureName) & "\b", _
                System.Text.RegularExpressions.RegexOptions.IgnoreCase Or _
                System.Text.RegularExpressions.RegexOptions.Multiline)

            If Not rgx.IsMatch(m_Code.ToString) Then
                Throw New MissingMethodException("Procedure not found: '" & ProcedureName & "'")
            End If
            Return Nothing
        End Function
    End Class

End Namespace
