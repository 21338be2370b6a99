' Stand-in : fonctions générales (defs), trace (CBaseTrace) et configuration XML (cXMLConfig) de l'hôte (Syvoza.slTools), écrit d'après ses appelants dans src/.
Imports System.IO
Imports System.Xml.Serialization

Namespace Syvoza.slTools

    Public Module defs
        ''' <summary>Vrai si s est un nombre entier.</summary>
        Public Function IsInteger(ByVal s As String) As Boolean
            Dim n As Integer
            Return Integer.TryParse(s, n)
        End Function
    End Module

    ''' <summary>Trace d'exécution : écrit l'entrée et la sortie des fonctions sur la sortie de débogage.</summary>
    Public Class CBaseTrace

        Private Shared ReadOnly _instance As New CBaseTrace()

        Public Shared Function GetTracePtr() As CBaseTrace
            Return _instance
        End Function

        Public Sub TraceFunctionEntry(ByVal details As Boolean)
            Debug.WriteLine("Entrée " & New StackFrame(1).GetMethod().Name)
        End Sub

        Public Sub TraceFunctionExit()
            Debug.WriteLine("Sortie " & New StackFrame(1).GetMethod().Name)
        End Sub

    End Class

    ''' <summary>Enregistre et relit un objet de configuration en XML (XmlSerializer).</summary>
    Public Class cXMLConfig

        Public Shared Sub SaveConfig(ByVal fileName As String, ByVal obj As Object)
            Dim dossier As String = Path.GetDirectoryName(Path.GetFullPath(fileName))
            Directory.CreateDirectory(dossier)
            Using fs As New FileStream(fileName, FileMode.Create)
                Dim ser As New XmlSerializer(obj.GetType())
                ser.Serialize(fs, obj)
            End Using
        End Sub

        ''' <summary>Relit le fichier ; New T quand il n'existe pas.</summary>
        Public Shared Function LoadConfig(Of T As New)(ByVal fileName As String) As T
            If Not File.Exists(fileName) Then Return New T()
            Using fs As New FileStream(fileName, FileMode.Open, FileAccess.Read)
                Dim ser As New XmlSerializer(GetType(T))
                Return CType(ser.Deserialize(fs), T)
            End Using
        End Function

    End Class

End Namespace
