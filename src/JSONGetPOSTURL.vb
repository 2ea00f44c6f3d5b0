' Holds one record of file and share details as plain public properties with private backing
' fields. It has no logic of its own. Its public settable properties and implicit parameterless
' constructor let a serializer such as the imported JavaScriptSerializer fill it from a JSON
' object and read it back.
Imports System.Web.Script.Serialization

Public Class JSONGetPOSTURL
    ''' <summary>
    ''' Typed as Integer, so a created value outside the 32-bit range cannot be stored here; a
    ''' serializer converting such a value would fail.
    ''' </summary>
    Public Property created() As Integer
        Get
            Return m_created
        End Get
        Set(ByVal value As Integer)
            m_created = value
        End Set
    End Property
    ''' <summary>
    ''' Starts at 0, so a record whose created value was never set cannot be told apart from one set
    ''' to zero.
    ''' </summary>
    Private m_created As Integer
    Public Property userid() As String
        Get
            Return m_userid
        End Get
        Set(ByVal value As String)
            m_userid = value
        End Set
    End Property
    Private m_userid As String
    Public Property sharename() As String
        Get
            Return m_sharename
        End Get
        Set(ByVal value As String)
            m_sharename = value
        End Set
    End Property
    Private m_sharename As String
    Public Property fileid() As String
        Get
            Return m_fileid
        End Get
        Set(ByVal value As String)
            m_fileid = value
        End Set
    End Property
    Private m_fileid As String
    Public Property filename() As String
        Get
            Return m_filename
        End Get
        Set(ByVal value As String)
            m_filename = value
        End Set
    End Property
    Private m_filename As String
    Public Property downloads() As Integer
        Get
            Return m_downloads
        End Get
        Set(ByVal value As Integer)
            m_downloads = value
        End Set
    End Property
    ''' <summary>
    ''' Defaults to 0 when no download count is assigned.
    ''' </summary>
    Private m_downloads As Integer
    Public Property readystate() As String
        Get
            Return m_readystate
        End Get
        Set(ByVal value As String)
            m_readystate = value
        End Set
    End Property
    Private m_readystate As String
    Public Property meta() As Meta
        Get
            Return m_meta
        End Get
        Set(ByVal value As Meta)
            m_meta = value
        End Set
    End Property
    ''' <summary>
    ''' Stays Nothing until a Meta is assigned, so callers must check it before reading nested
    ''' values.
    ''' </summary>
    Private m_meta As Meta
    Public Property type() As String
        Get
            Return m_type
        End Get
        Set(ByVal value As String)
            m_type = value
        End Set
    End Property
    Private m_type As String
    Public Property getturl() As String
        Get
            Return m_getturl
        End Get
        Set(ByVal value As String)
            m_getturl = value
        End Set
    End Property
    Private m_getturl As String
    ''' <summary>
    ''' Elements are untyped Object, so callers must cast each one; the list itself is Nothing
    ''' unless assigned.
    ''' </summary>
    Public Property blobs() As List(Of Object)
        Get
            Return m_blobs
        End Get
        Set(ByVal value As List(Of Object))
            m_blobs = value
        End Set
    End Property
    Private m_blobs As List(Of Object)
    Public Property upload() As Upload
        Get
            Return m_upload
        End Get
        Set(ByVal value As Upload)
            m_upload = value
        End Set
    End Property
    ''' <summary>
    ''' Like meta, this reference stays Nothing unless an Upload is assigned.
    ''' </summary>
    Private m_upload As Upload
End Class
