' Holds the window location and size, digit counts, transparency, last value and a library path,
' and persists them as XML in a folder under the user's local application data. Save writes the
' current instance with XmlSerializer. The shared Load reads it back and returns Nothing when no
' file exists yet, so callers must handle that first-run case. Both resolve the file through
' SettingsFilePath, which also creates the folder.
Imports System.IO
Imports System.Xml.Serialization

<Serializable()> _
Public Class UnitConverterSettings

#Region " Private Fields "

    Private m_location As Point
    Private m_size As Size
    Private m_dllHaestadSupportPath As String
    Private m_decimalDigitsOfUnit As Integer
    Private m_decimalDigitsOfValue As Integer
    Private m_formTransparency As Double
    Private m_lastValue As Double

#End Region

#Region " Methods "

    Public Sub Save()
        ' StreamWriter truncates any existing file, so each save replaces the whole previous
        ' settings document.
        Using w As New StreamWriter(SettingsFilePath)
            ' Only the public read-write properties below end up in the XML; the private fields
            ' are reached through them.
            Dim s As New XmlSerializer(Me.GetType())
            s.Serialize(w, Me)
        End Using
        ErrorHandler.Log("Settings file got Saved and Closed. Location '", SettingsFilePath, "'.")
    End Sub

    Public Shared Function Load() As UnitConverterSettings
        If Not File.Exists(SettingsFilePath) Then Return Nothing
        Dim setting As UnitConverterSettings
        Using r As New StreamReader(SettingsFilePath)
            Dim s As New XmlSerializer(GetType(UnitConverterSettings))
            ' A malformed or mismatched file makes Deserialize throw, and that exception reaches
            ' the caller.
            setting = CType(s.Deserialize(r), UnitConverterSettings)
        End Using
        ErrorHandler.Log("Settings file got loaded. From '", SettingsFilePath, "'.")
        Return setting
    End Function

    Private Shared ReadOnly Property SettingsFilePath() As String
        Get
            Dim p As String = _
            Environment.GetFolderPath(Environment.SpecialFolder.LocalApplicationData) & _
            IO.Path.DirectorySeparatorChar & "Elrator" & _
            IO.Path.DirectorySeparatorChar & "Unit Converter"
            ' CreateDirectory does nothing if the folder exists, so Save can always open its
            ' writer.
            Directory.CreateDirectory(p)
            Return p & IO.Path.DirectorySeparatorChar & "UnitConverter.xml"
        End Get
    End Property

#End Region

#Region " Publics "

    Public Property Location() As Point
        Get
            Return m_location
        End Get
        Set(ByVal value As Point)
            m_location = value
        End Set
    End Property

    Public Property Size() As Size
        Get
            Return m_size
        End Get
        Set(ByVal value As Size)
            m_size = value
        End Set
    End Property

    Public Property DLlHaestadSupportPath() As String
        Get
            Return m_dllHaestadSupportPath
        End Get
        Set(ByVal value As String)
            m_dllHaestadSupportPath = value
        End Set
    End Property

    Public Property DecimalDigitsOfUnit() As Integer
        Get
            Return m_decimalDigitsOfUnit
        End Get
        Set(ByVal value As Integer)
            m_decimalDigitsOfUnit = value
        End Set
    End Property

    Public Property DecimalDigitsOfValue() As Integer
        Get
            Return m_decimalDigitsOfValue
        End Get
        Set(ByVal value As Integer)
            m_decimalDigitsOfValue = value
        End Set
    End Property

    Public Property FormTransparency() As Double
        Get
            Return m_formTransparency
        End Get
        Set(ByVal value As Double)
            m_formTransparency = value
        End Set
    End Property

    Public Property LastValue() As Double
        Get
            Return m_lastValue
        End Get
        Set(ByVal value As Double)
            m_lastValue = value
        End Set
    End Property

#End Region


End Class
