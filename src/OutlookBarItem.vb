''' <summary>
''' Describes one item with text, an image index, a checked state and a key, and controls its own
''' serialization through ISerializable. GetObjectData writes the four fields under the names Text,
''' Key, Checked and ImageIndex. The protected constructor reads them back by those same names, so
''' renaming an entry on one side needs the same change on the other. The key is recorded as a
''' String and restored with GetString, so it comes back as a string. A new item starts with empty
''' text and key, image index 0, and unchecked.
''' </summary>
<Serializable()> Public Class OutlookBarItem
	Implements System.Runtime.Serialization.ISerializable
	Private m_Text As String
	Private m_ImageIndex As Integer
	Private m_Checked As Boolean
	Private m_Key As Object

	Public Property Key() As Object
		Get
			Return Me.m_Key
		End Get
		Set(ByVal Value As Object)
			Me.m_Key = Value
		End Set
	End Property

	Public Property Text() As String
		Get
			Return Me.m_Text
		End Get
		Set(ByVal Value As String)
			Me.m_Text = Value
		End Set
	End Property

	Public Property ImageIndex() As Integer
		Get
			Return Me.m_ImageIndex
		End Get
		Set(ByVal Value As Integer)
			Me.m_ImageIndex = Value
		End Set
	End Property

	Public Property Checked() As Boolean
		Get
			Return Me.m_Checked
		End Get
		Set(ByVal Value As Boolean)
			Me.m_Checked = Value
		End Set
	End Property

	Public Sub New()
		MyBase.New()
		Me.m_Text = ""
		Me.m_ImageIndex = 0
		Me.m_Checked = False
		Me.m_Key = ""
	End Sub

	Protected Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
		Me.m_Text = info.GetString("Text")
		Me.m_Key = info.GetString("Key")
		Me.m_Checked = info.GetBoolean("Checked")
		Me.m_ImageIndex = info.GetInt32("ImageIndex")
	End Sub

	Public Sub GetObjectData(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext) Implements System.Runtime.Serialization.ISerializable.GetObjectData
		info.AddValue("Text", Me.m_Text, GetType(String))
		info.AddValue("Key", Me.m_Key, GetType(String))
		info.AddValue("Checked", Me.m_Checked, GetType(Boolean))
		info.AddValue("ImageIndex", Me.m_ImageIndex, GetType(Integer))
	End Sub
End Class
