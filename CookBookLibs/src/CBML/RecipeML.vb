#Region " Imports "

Imports System
Imports System.IO
Imports System.Xml
Imports CookBookLibs.DataType
Imports System.Xml.Serialization
Imports System.Xml.Schema

#End Region

Namespace CBML
    ''' <summary>
    ''' Exposes a Recipe as XML elements. ReadXml and WriteXml build and parse the file by hand,
    ''' using the same element names as these attributes.
    ''' </summary>
    Public Class RecipeML
        Inherits Recipe

#Region " Constructors "

        ''' <summary>
        ''' A public parameterless constructor, which XmlSerializer needs before it can create an
        ''' instance from the attributed properties below.
        ''' </summary>
        Sub New()

        End Sub
#End Region

#Region " Method "

        ''' <summary>
        ''' Fills this object from a plain Recipe through the inherited Copy, so a Recipe built
        ''' elsewhere can then be written out with Serialize.
        ''' </summary>
        Public Sub CopyRecipeObj(ByVal pObj As Recipe)
            Me.Copy(pObj)
        End Sub

#End Region

#Region " Properties "

        ''' <summary>
        ''' CID reads and writes CookbookID directly, so setting it changes the base object's value.
        ''' </summary>
        <XmlElement("CookBookID")> _
        Public Property CID() As String
            Get
                Return Me.CookbookID
            End Get
            Set(ByVal Value As String)
                Me.CookbookID = Value
            End Set
        End Property

        <XmlElement("RecipeID")> _
        Public Property ID() As String
            Get
                Return Me.RecipeID
            End Get
            Set(ByVal Value As String)
                ' Writes go through SetRecipeID while reads come from RecipeID, so reading ID back
                ' after setting it relies on how the base class links the two.
                Me.SetRecipeID = Value
            End Set
        End Property

        <XmlElement("Name")> _
        Public Property Name() As String
            Get
                Return Me.RecipeName
            End Get
            Set(ByVal Value As String)
                Me.RecipeName = Value
            End Set
        End Property

        <XmlElement("Level")> _
        Public Property Level() As String
            Get
                Return Me.RecipeLevel
            End Get
            Set(ByVal Value As String)
                Me.RecipeLevel = Value
            End Set
        End Property

        <XmlElement("Author")> _
        Public Property Author() As String
            Get
                Return Me.RecipeAuthor
            End Get
            Set(ByVal Value As String)
                Me.RecipeAuthor = Value
            End Set
        End Property

        <XmlElement("TotalOfIngredients")> _
        Public Property Total() As String
            Get
                ' Converted to text for writing. For example, 3 ingredients give "3", which the
                ' setter turns back into 3 with CInt.
                Return Me.RecipeIngredientsTotal.ToString
            End Get
            Set(ByVal Value As String)
                ' CInt throws on empty or non-numeric text, so a file with an empty
                ' TotalOfIngredients fails to load.
                Me.SetRecipeIngredientsTotal = CInt(Value)
            End Set
        End Property

        <XmlArray("Ingredients")> _
        <XmlArrayItem("Ingredient")> _
        Public Property Ingredients() As CookBookLibs.DataType.Recipe.Ingredient()
            Get
                ' WriteXml walks this array to write the Ingredient elements. ReadXml never
                ' assigns it, so after a read it still holds whatever it held before.
                Return Me.RecipeIngredientsAry
            End Get
            Set(ByVal Value As CookBookLibs.DataType.Recipe.Ingredient())
                Me.RecipeIngredientsAry = Value
            End Set
        End Property

        ''' <summary>
        ''' The joined text is not written. The Ingredients array is written instead, and ReadXml
        ''' rebuilds this string from its Item elements.
        ''' </summary>
        <XmlIgnore()> _
        Public Property IngredientStr() As String
            Get
                Return Me.RecipeIngredients
            End Get
            Set(ByVal Value As String)
                Me.RecipeIngredients = Value
            End Set
        End Property
        ''' <summary>
        ''' Procedures text is written as it is, including any line breaks it contains.
        ''' </summary>
        <XmlElement("Procedures")> _
        Public Property Procedures() As String
            Get
                Return Me.RecipeProcedures
            End Get
            Set(ByVal Value As String)
                Me.RecipeProcedures = Value
            End Set
        End Property

        <XmlElement("FilePath")> _
        Public Property FilePath() As String
            Get
                Return Me.RecipeFilePath
            End Get
            Set(ByVal Value As String)
                ' Set through SetRecipeFilePath, as with ID, while the getter reads
                ' RecipeFilePath.
                Me.SetRecipeFilePath = Value
            End Set
        End Property

        <XmlElement("ImageFilePath")> _
        Public Property ImageFilePath() As String
            Get
                Return Me.RecipeImageFilePath
            End Get
            Set(ByVal value As String)
                ' Unlike FilePath, ImageFilePath sets RecipeImageFilePath directly.
                Me.RecipeImageFilePath = value
            End Set
        End Property

        <XmlElement("LastModified")> _
        Public Property LastModified() As String
            Get
                ' Uses the default DateTime ToString, so the text holds both date and time in the
                ' current culture's format.
                Return Me.RecipeLastModified.ToString
            End Get
            Set(ByVal Value As String)
                ' CDate parses with the current culture, matching the culture-dependent ToString
                ' in the getter. A file written under one culture may not parse under another.
                Me.RecipeLastModified = CDate(Value)
            End Set
        End Property

#End Region

#Region " XML "

        ''' <summary>
        ''' Writes this recipe as an indented UTF-8 XML document to fs, starting at its current
        ''' position, and leaves fs closed.
        ''' </summary>
        Public Sub Serialize(ByVal fs As FileStream)
            ' Debug.IndentLevel only shifts the indentation of Debug output. Each method raises it
            ' on entry and lowers it on exit.
            Debug.IndentLevel += 1
            ' Closing the XmlTextWriter also closes fs, so the stream cannot be used after this
            ' call.
            Dim writer As New XmlTextWriter(fs, System.Text.Encoding.UTF8)
            WriteXml(writer)
            writer.Close()
            fs.Close()
            Debug.IndentLevel -= 1
        End Sub

        ''' <summary>
        ''' Reads a document written by Serialize back into this object's properties, then closes fs
        ''' once ReadXml has finished.
        ''' </summary>
        Public Sub Deserialize(ByVal fs As FileStream)
            Debug.IndentLevel += 1
            ' The reader is not closed itself. Closing fs afterwards releases the file.
            Dim reader As New XmlTextReader(fs)
            ReadXml(reader)
            fs.Close()
            Debug.IndentLevel -= 1
        End Sub

        ''' <summary>
        ''' Scans every node in document order and assigns a property whenever an element name
        ''' matches. Elements missing from the file leave their properties unchanged, and unknown
        ''' elements are ignored, so element order does not matter.
        ''' </summary>
        Public Sub ReadXml(ByVal reader As XmlTextReader)
            Debug.IndentLevel += 1
            Dim obj As New CookBook
            Dim nodeName As String
            ' The first Read consumes the XML declaration written by WriteStartDocument.
            reader.Read()
            ' The root Recipe element matches none of the names below and is passed over, so
            ' parsing continues into its children.
            Do While reader.Read()
                'and then only attempt to parse it
                If (reader.NodeType = XmlNodeType.Element) Then
                    'get the name of the node
                    nodeName = reader.Name
                    If (nodeName = "CookBookID") Then
                        ' ReadString returns the element's text and leaves the reader on its end
                        ' tag, so the next Read moves on to the following node.
                        CID = reader.ReadString()
                    ElseIf (nodeName = "RecipeID") Then
                        ID = reader.ReadString()
                    ElseIf (nodeName = "Name") Then
                        Name = reader.ReadString()
                    ElseIf (nodeName = "Level") Then
                        Level = reader.ReadString()
                    ElseIf (nodeName = "Author") Then
                        Author = reader.ReadString()
                    ElseIf (nodeName = "TotalOfIngredients") Then
                        ' Goes through the Total setter, which parses the text with CInt.
                        Total = reader.ReadString()
                    ElseIf (nodeName = "Ingredients" And reader.IsEmptyElement) Then
                        ' An empty array is written as <Ingredients />, which has no end element.
                        IngredientStr = ""
                    ElseIf (nodeName = "Ingredients") Then
                        ' Collects Item text until the matching Ingredients end tag is reached.
                        Dim tmpStr As String = ""
                        ' This inner loop advances the same reader, so after Exit Do the outer
                        ' loop resumes after the Ingredients end tag.
                        Do While reader.Read()
                            ' Only Item text is kept, each followed by CR LF. Items "1 egg" and "2
                            ' cups flour" give "1 egg" CR LF "2 cups flour" CR LF.
                            If (reader.NodeType = XmlNodeType.Element Or reader.NodeType = XmlNodeType.EndElement) Then
                                ' The Ingredient wrapper elements match neither name below and are
                                ' skipped. Only Item and the closing Ingredients tag matter here.
                                nodeName = reader.Name
                                If (nodeName = "Item") Then
                                    tmpStr = tmpStr & reader.ReadString() & vbCr & vbLf
                                ElseIf (nodeName = "Ingredients" And reader.NodeType = XmlNodeType.EndElement) Then
                                    ' ReadXml fills IngredientStr, not the Ingredients array.
                                    IngredientStr = tmpStr
                                    Exit Do
                                End If
                            End If
                        Loop
                    ElseIf (nodeName = "Procedures") Then
                        Procedures = reader.ReadString()
                    ElseIf (nodeName = "FilePath") Then
                        FilePath = reader.ReadString()
                    ElseIf (nodeName = "ImageFilePath") Then
                        ImageFilePath = reader.ReadString
                    ElseIf (nodeName = "LastModified") Then
                        ' Parsed by the LastModified setter with CDate.
                        LastModified = reader.ReadString()
                    End If
                End If
            Loop
            Debug.IndentLevel -= 1
        End Sub

        ''' <summary>
        ''' Writes a Recipe root with one child per property in a fixed order, with Ingredients
        ''' nested as Ingredient and Item elements.
        ''' </summary>
        Public Sub WriteXml(ByVal writer As XmlTextWriter)
            Debug.IndentLevel += 1

            ' Indentation adds whitespace nodes between elements. ReadXml skips them because it
            ' only acts on Element nodes.
            writer.Formatting = Formatting.Indented
            writer.Indentation = 4

            ' Writes the XML declaration, which ReadXml consumes with its first Read.
            writer.WriteStartDocument()
            writer.WriteStartElement("Recipe")

            writer.WriteStartElement("CookBookID")
            writer.WriteString(CID)
            writer.WriteEndElement()

            writer.WriteStartElement("RecipeID")
            writer.WriteString(ID)
            writer.WriteEndElement()

            writer.WriteStartElement("Name")
            writer.WriteString(Name)
            writer.WriteEndElement()

            writer.WriteStartElement("Level")
            writer.WriteString(Level)
            writer.WriteEndElement()

            writer.WriteStartElement("Author")
            writer.WriteString(Author)
            writer.WriteEndElement()

            writer.WriteStartElement("TotalOfIngredients")
            ' Total is written as the text form of the integer count.
            writer.WriteString(Total)
            writer.WriteEndElement()

            writer.WriteStartElement("Ingredients")
            Debug.IndentLevel += 1
            ' This New instance is replaced by each array item in the loop and only gives the loop
            ' variable its type.
            Dim tmpIngredient As New CookBookLibs.DataType.Recipe.Ingredient
            ' Ingredients must not be Nothing. An empty array writes an empty Ingredients element.
            For Each tmpIngredient In Ingredients
                writer.WriteStartElement("Ingredient")
                writer.WriteStartElement("Item")
                ' Only mItem is written for each ingredient, inside an Ingredient wrapper.
                writer.WriteString(tmpIngredient.mItem)
                writer.WriteEndElement()
                writer.WriteEndElement()
            Next
            Debug.IndentLevel -= 1
            ' Closes Ingredients after every item has been written.
            writer.WriteEndElement()

            writer.WriteStartElement("Procedures")
            writer.WriteString(Procedures)
            writer.WriteEndElement()

            writer.WriteStartElement("FilePath")
            writer.WriteString(FilePath)
            writer.WriteEndElement()

            writer.WriteStartElement("ImageFilePath")
            writer.WriteString(ImageFilePath)
            writer.WriteEndElement()

            writer.WriteStartElement("LastModified")
            writer.WriteString(LastModified)
            writer.WriteEndElement()

            ' Closes the Recipe root, and WriteEndDocument then ends the document.
            writer.WriteEndElement()
            writer.WriteEndDocument()
            Debug.IndentLevel -= 1

        End Sub

        ''' <summary>
        ''' Offers no schema and always returns Nothing.
        ''' </summary>
        Public Function GetSchema() As System.Xml.Schema.XmlSchema
            Return Nothing
        End Function

#End Region

    End Class
End Namespace
