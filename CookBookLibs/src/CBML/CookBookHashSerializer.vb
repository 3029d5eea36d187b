Imports Microsoft.VisualBasic
Imports System.Collections
Imports System.IO
Imports System.Xml
Imports System.Xml.Schema
Imports System.Text
Imports CookBookLibs.DataType
Imports CookBookLibs.Utils.CookBookConfig
Imports CookBookLibs.Utils

Namespace CBML
	''' <summary>
	''' Holds the cookbook index and reads and writes it as a single XML file.
	''' </summary>
	Public Class CookBooksML
		Private mFileExt As String = ".xml"
		''' <summary>
		''' Field initialisers run in declaration order, so mFileExt must stay above this line or
		''' the path loses its extension. The path is fixed when the object is created.
		''' </summary>
		Private mFilePath As String = CookbookDirPath() + CookbookFilename() + mFileExt
		Private mCookHash As CookBookHashSerializer

		''' <summary>
		''' CookBookML handles reading and writing the cookbook file to disk
		''' </summary>
		''' <remarks>One Cookbookml Object handles one xml file.
		''' Currently CookBooks are two level XML hence there is no need for 
		''' complex XML handling code</remarks>
		Public Sub New()
			Debug.IndentLevel += 1
			mCookHash = New CookBookHashSerializer
			Debug.IndentLevel -= 1
		End Sub

		''' <summary>
		''' Read Only property returns the filepath of the cookbok
		''' </summary>
		Public ReadOnly Property FilePath() As String
			Get
				Return mFilePath
			End Get
		End Property

		''' <summary>
		''' Hash table indexer
		''' </summary>
		Default Public Property Item(ByVal Index As String) As CookBookML
			Get
				Return CType(mCookHash.Hashtable(Index), CookBookML)
			End Get
			Set(ByVal Value As CookBookML)
				mCookHash.Hashtable(Index) = Value
			End Set
		End Property

		Public Property CookHash() As CookBookHashSerializer
			Get
				Return mCookHash
			End Get
			Set(ByVal Value As CookBookHashSerializer)
				mCookHash = Value
			End Set
		End Property

		''' <summary>
		''' To Handle Save requstes on the Cookbookml
		''' </summary>
		''' <param name="fs">Passes the Filestram</param>
		''' <remarks></remarks>
		Public Sub Serialize(ByVal fs As FileStream)
			Debug.IndentLevel += 1
			Dim xmlW As XmlTextWriter = New XmlTextWriter(fs, System.Text.Encoding.UTF8)
			mCookHash.WriteXml(xmlW)
			xmlW.Close()
			' This also closes the caller's stream, which cannot be reused after saving.
			fs.Close()
			Debug.IndentLevel -= 1
		End Sub

		''' <summary>
		''' To Handle fetch requstes on the Cookbookml
		''' </summary>
		''' <param name="fs"></param>
		Public Sub Deserialize(ByVal fs As FileStream, ByRef pHashML As CookBooksML)
			Debug.IndentLevel += 1
			Dim xmlR As XmlTextReader = New XmlTextReader(fs)
			' External DTDs and entities named in the file are not resolved.
			xmlR.XmlResolver = Nothing
			' Entries are merged into the existing hashtable: matching IDs are replaced and all
			' others remain.
			mCookHash.ReadXml(xmlR)
			fs.Close()
			Debug.IndentLevel -= 1
		End Sub
	End Class

	''' <summary>
	''' Exposes a cookbook's fields as strings for WriteXml.
	''' </summary>
	Public Class CookBookML
		Inherits CookBook

		Public Sub New()
		End Sub

		Public Sub New(ByVal pCookbook As CookBook)
			Debug.IndentLevel += 1
			MyBase.Copy(pCookbook)
			Debug.IndentLevel -= 1
		End Sub

		Public Sub CopyCookbookObj(ByVal pCookbook As CookBook)
			Debug.IndentLevel += 1
			MyBase.Copy(pCookbook)
			Debug.IndentLevel -= 1
		End Sub

		Public ReadOnly Property ID() As String
			Get
				Return CookbookID
			End Get
		End Property

		Public ReadOnly Property Name() As String
			Get
				Return CookbookName
			End Get
		End Property

		Public ReadOnly Property Description() As String
			Get
				Return CookbookDescription
			End Get
		End Property

		Public ReadOnly Property LastModified() As String
			Get
				' Written in the current culture's date format. ReadXml parses it back with CType,
				' so the file must be read under a culture that accepts that format.
				Return CookbookLastModified.ToString()
			End Get
		End Property

		Public ReadOnly Property Directory() As String
			Get
				Return CookbookDirectory
			End Get
		End Property

	End Class
	Public Class CookBookHashSerializer

		Private mHash As Hashtable

		''' <summary>
		''' This object holds the list of cookbooks
		''' </summary>
		''' <remarks></remarks>
		Public Sub New()
			Debug.IndentLevel += 1
			mHash = New Hashtable
			Debug.IndentLevel -= 1
		End Sub

		''' <summary>
		''' We are using Hashtable objects
		''' </summary>
		Public Property Hashtable() As Hashtable
			Get
				Return mHash
			End Get
			Set(ByVal Value As Hashtable)
				mHash = Value
			End Set
		End Property

		''' <summary>
		''' Do not support this for now
		''' </summary>
		''' <returns></returns>
		Public Function GetSchema() As XmlSchema
			Return Nothing
		End Function

		''' <summary>
		''' Handles Reading of XML
		''' </summary>
		''' <param name="reader">XmlTextReader</param>
		Public Sub ReadXml(ByVal reader As XmlTextReader)
			Debug.IndentLevel += 1
			Dim cookObj As New CookBook
			Dim cookKey As String
			'Advance it to the next node	
			reader.Read()       ' move to first node                                  
			While reader.Read()
				If reader.NodeType = XmlNodeType.Element Then
					' We've got a CookBook node
					' using cookkey to Decide if we would add this node
					' to the cookbook object.  If cookkey is not nothing then we add it to the hashtable
					If reader.HasAttributes Then
						cookKey = reader.GetAttribute("ID")
						cookObj.SetCookbookID = cookKey
					End If
					If Not cookKey Is Nothing Then
						'The name of the node is returned in the Name property 
						Select Case reader.Name
							Case "Name"
								' Advance it to the next node and
								' use the value of the node
								cookObj.CookbookName = reader.ReadString()
							Case "Description"
								cookObj.CookbookDescription = reader.ReadString()
							Case "LastModified"
								cookObj.CookbookLastModified = CType(reader.ReadString(), Date)
							Case "Directory"
								cookObj.CookbookDirectory = reader.ReadString()
								' A cookbook is stored only when its Directory element is read, so
								' Directory must be the last child. WriteXml writes it last.
								mHash(cookObj.CookbookID) = New CookBookML(cookObj)        'add the fetched cookobject to the hashtable
								cookObj = New CookBook()                        'create a new cookobj for next fetch
								cookKey = Nothing
						End Select
					End If
				End If
			End While
			Debug.IndentLevel -= 1
		End Sub

		''' <summary>
		''' Handles writing to the XML file
		''' </summary>
		''' <param name="writer"></param>
		Public Sub WriteXml(ByVal writer As XmlTextWriter)
			Debug.IndentLevel += 1
			writer.Formatting = Formatting.Indented
			writer.Indentation = 4
			writer.WriteStartDocument()
			writer.WriteStartElement("CookBooks")
			Dim objKey As Object
			Dim objTmp As CookBookML
			For Each objKey In mHash.Keys
				objTmp = CType(mHash(objKey), CookBookML)
				' Element names, the ID attribute and the order of the children must match what
				' ReadXml expects.
				writer.WriteStartElement("CookBook")
				writer.WriteAttributeString("ID", objTmp.ID)
				writer.WriteStartElement("Name")
				writer.WriteString(objTmp.Name)
				writer.WriteEndElement()
				writer.WriteStartElement("Description")
				writer.WriteString(objTmp.Description)
				writer.WriteEndElement()
				writer.WriteStartElement("LastModified")
				writer.WriteString(objTmp.LastModified)
				writer.WriteEndElement()
				writer.WriteStartElement("Directory")
				writer.WriteString(objTmp.Directory)
				writer.WriteEndElement()
				' Closes CookBook; the call before this one closed Directory.
				writer.WriteEndElement()
			Next
			writer.WriteEndElement()
			writer.WriteEndDocument()
			Debug.IndentLevel -= 1
		End Sub

	End Class
End Namespace
