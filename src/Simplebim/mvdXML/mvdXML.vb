' Classes that XmlSerializer maps onto an mvdXML document. The mvdXML root holds concept templates
' and model views. Each ModelView holds exchange requirements and ConceptRoots, and each
' ConceptRoot holds Concepts that point at a template through a GenericReference and at exchange
' requirements through uuid strings. Trees nest here: ConceptTemplate inside ConceptTemplate,
' AttributeRule and EntityRule inside each other, and TemplateRules inside TemplateRules, so any
' walk over a loaded document has to recurse. Members here only store values, apart from one
' constructor default, and XML names come from the attributes or else from property names as
' spelled, so renaming a property changes the file format.
Option Strict On
Option Explicit On


Namespace Simplebim.mvdXML
    ''' <summary>
    ''' XmlType and XmlRoot put this element and every child in one fixed XML namespace. When
    ''' XmlSerializer meets a root element with another name or namespace it throws
    ''' InvalidOperationException instead of returning an empty object. Serializable concerns
    ''' field-based runtime serialization, separate from this XML mapping. DebuggerStepThrough makes
    ''' the debugger step over these accessors.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "4.6.81.0"),
     System.SerializableAttribute(),
     System.Diagnostics.DebuggerStepThroughAttribute(),
     System.ComponentModel.DesignerCategoryAttribute("code"),
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://buildingsmart-tech.org/mvd/XML/1.1"),
         System.Xml.Serialization.XmlRootAttribute([Namespace]:="http://buildingsmart-tech.org/mvd/XML/1.1", IsNullable:=False)>
    Public Class mvdXML


        ''' <summary>
        ''' Written as a Templates wrapper whose children are ConceptTemplate elements, named after
        ''' the item type because XmlArrayItem gives no name. IsNullable False means a Nothing item
        ''' is left out on write, so the count written can be lower than the array length.
        ''' </summary>
        Private templatesField() As ConceptTemplate

        ''' <summary>
        ''' Same wrapper pattern as templatesField: a Views element holding one ModelView element
        ''' per item, with Nothing items dropped on write.
        ''' </summary>
        Private viewsField() As ModelView

        ''' <summary>
        ''' Kept as plain text. Nothing in these classes parses it as a GUID or checks that it is
        ''' unique across templates and views, so a malformed or repeated value loads without error.
        ''' </summary>
        Private uuidField As String

        Private nameField As String

        Private codeField As String

        Private versionField As String

        ''' <summary>
        ''' Written only when statusSpecified is True. On read, XmlSerializer sets statusSpecified
        ''' to True when the attribute is present. After loading, a False flag therefore means the
        ''' file had no status, and this field then holds its type's default.
        ''' </summary>
        Private statusField As ConceptTemplateStatus

        ''' <summary>
        ''' Starts False, so a status assigned in code is dropped on save unless this flag is also
        ''' set to True. Only the two values at the moment of writing matter, not the order of the
        ''' assignments.
        ''' </summary>
        Private statusSpecifiedField As Boolean

        Private authorField As String

        Private ownerField As String

        Private copyrightField As String

        '''<remarks/>
        <System.Xml.Serialization.XmlArrayItemAttribute(IsNullable:=False)>
        Public Property Templates() As ConceptTemplate()
            Get
                ' Returns the stored array itself, not a copy, so writing to an element of the
                ' result changes this object. The result is Nothing when the document had no
                ' Templates element.
                Return Me.templatesField
            End Get
            Set(ByVal value As ConceptTemplate())
                Me.templatesField = value
            End Set
        End Property

        '''<remarks/>
        <System.Xml.Serialization.XmlArrayItemAttribute(IsNullable:=False)>
        Public Property Views() As ModelView()
            Get
                Return Me.viewsField
            End Get
            Set(ByVal value As ModelView())
                Me.viewsField = value
            End Set
        End Property

        '''<remarks/>
        <System.Xml.Serialization.XmlAttributeAttribute(DataType:="normalizedString")>
        Public Property uuid() As String
            Get
                Return Me.uuidField
            End Get
            Set(ByVal value As String)
                Me.uuidField = value
            End Set
        End Property

        '''<remarks/>
        <System.Xml.Serialization.XmlAttributeAttribute(DataType:="normalizedString")>
        Public Property name() As String
            Get
                Return Me.nameField
            End Get
            Set(ByVal value As String)
                Me.nameField = value
            End Set
        End Property

        '''<remarks/>
        <System.Xml.Serialization.XmlAttributeAttribute(DataType:="normalizedString")>
        Public Property code() As String
            Get
                Return Me.codeField
            End Get
            Set(ByVal value As String)
                Me.codeField = value
            End Set
        End Property

        '''<remarks/>
        <System.Xml.Serialization.XmlAttributeAttribute(DataType:="normalizedString")>
        Public Property version() As String
            Get
                Return Me.versionField
            End Get
            Set(ByVal value As String)
                Me.versionField = value
            End Set
        End Property

        '''<remarks/>
        <System.Xml.Serialization.XmlAttributeAttribute()>
        Public Property status() As ConceptTemplateStatus
            Get
                ' Whether this value reaches the file depends on statusSpecified, not on the value
                ' itself.
                Return Me.statusField
            End Get
            Set(ByVal value As ConceptTemplateStatus)
                Me.statusField = value
            End Set
        End Property

        '''<remarks/>
        <System.Xml.Serialization.XmlIgnoreAttribute()>
        Public Property statusSpecified() As Boolean
            Get
                ' XmlIgnore keeps this flag out of the XML. It works only through the serializer's
                ' naming convention, which pairs it with status by name, so renaming either
                ' property silently breaks the pairing and changes what is written.
                Return Me.statusSpecifiedField
            End Get
            Set(ByVal value As Boolean)
                Me.statusSpecifiedField = value
            End Set
        End Property

        '''<remarks/>
        <System.Xml.Serialization.XmlAttributeAttribute(DataType:="normalizedString")>
        Public Property author() As String
            Get
                Return Me.authorField
            End Get
            Set(ByVal value As String)
                Me.authorField = value
            End Set
        End Property

        '''<remarks/>
        <System.Xml.Serialization.XmlAttributeAttribute(DataType:="normalizedString")>
        Public Property owner() As String
            Get
                Return Me.ownerField
            End Get
            Set(ByVal value As String)
                Me.ownerField = value
            End Set
        End Property

        '''<remarks/>
        <System.Xml.Serialization.XmlAttributeAttribute(DataType:="normalizedString")>
        Public Property copyright() As String
            Get
                Return Me.copyrightField
            End Get
            Set(ByVal value As String)
                Me.copyrightField = value
            End Set
        End Property
    End Class

    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "4.6.81.0"),
     System.SerializableAttribute(),
     System.Diagnostics.DebuggerStepThroughAttribute(),
     System.ComponentModel.DesignerCategoryAttribute("code"),
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://buildingsmart-tech.org/mvd/XML/1.1"),
     System.Xml.Serialization.XmlRootAttribute([Namespace]:="http://buildingsmart-tech.org/mvd/XML/1.1", IsNullable:=False)>
    Public Class ConceptTemplate

        ''' <summary>
        ''' Each item becomes a Definition element inside a Definitions wrapper, so the XML name and
        ''' the VB type name differ. Renaming the class leaves the file format alone, but changing
        ''' the name in XmlArrayItem changes it.
        ''' </summary>
        Private definitionsField() As DefinitionsDefinition

        ''' <summary>
        ''' Carries no serialization attribute, so XmlSerializer applies its array default: a Rules
        ''' wrapper element whose items are named AttributeRule after the element type.
        ''' </summary>
        Private rulesField() As AttributeRule

        ''' <summary>
        ''' Has the same type as the containing class, so templates form a tree of any depth and
        ''' code that walks it must recurse or keep its own stack. A template placed inside its own
        ''' SubTemplates cannot be written, because XmlSerializer reports a circular reference.
        ''' </summary>
        Private subTemplatesField() As ConceptTemplate

        Private uuidField As String

        Private nameField As String

        Private codeField As String

        Private versionField As String

        Private statusField As ConceptTemplateStatus

        Private statusSpecifiedField As Boolean

        Private authorField As String

        Private ownerField As String

        Private copyrightField As String

        ''' <summary>
        ''' An array bound to one XML attribute. XmlSerializer joins the items with single spaces on
        ''' write and splits on whitespace on read, so a value "A B" loads as two items. An item
        ''' that itself contains a space comes back as two items after a round trip.
        ''' </summary>
        Private applicableSchemaField() As String

        ''' <summary>
        ''' The same space-separated list form as applicableSchema, except that each item carries
        ''' the normalizedString data type.
        ''' </summary>
        Private applicableEntityField() As String

        ''' <summary>
        ''' Initialised to False to match DefaultValue(False) on isPartial. The serializer omits the
        ''' attribute when the value equals the default and leaves the field untouched when the
        ''' attribute is missing, so the two must agree or an omitted False would read back as
        ''' something else.
        ''' </summary>
        Private isPartialField As Boolean = False

        '''<remarks/>
        <System.Xml.Serialization.XmlArrayItemAttribute("Definition", IsNullable:=False)>
        Public Property Definitions() As DefinitionsDefinition()
            Get
                ' Nothing when the template has no Definitions element. An empty wrapper element
                ' yields an array instead.
                Return Me.definitionsField
            End Get
            Set(ByVal value As DefinitionsDefinition())
                Me.definitionsField = value
            End Set
        End Property

        '''<remarks/>
        Public Property Rules() As AttributeRule()
            Get
                ' The items are AttributeRule objects, whose EntityRules can in turn hold more
                ' AttributeRules, so the rule tree under one template has no fixed depth.
                Return Me.rulesField
            End Get
            Set(ByVal value As AttributeRule())
                Me.rulesField = value
            End Set
        End Property

        '''<remarks/>
        <System.Xml.Serialization.XmlArrayItemAttribute(IsNullable:=False)>
        Public Property SubTemplates() As ConceptTemplate()
            Get
                ' Returns the live array, and each child is a full ConceptTemplate with its own
                ' Definitions, Rules and SubTemplates.
                Return Me.subTemplatesField
            End Get
            Set(ByVal value As ConceptTemplate())
                Me.subTemplatesField = value
            End Set
        End Property

        '''<remarks/>
        <System.Xml.Serialization.XmlAttributeAttribute(DataType:="normalizedString")>
        Public Property uuid() As String
            Get
                Return Me.uuidField
            End Get
            Set(ByVal value As String)
                Me.uuidField = value
            End Set
        End Property

        '''<remarks/>
        <System.Xml.Serialization.XmlAttributeAttribute(DataType:="normalizedString")>
        Public Property name() As String
            Get
                Return Me.nameField
            End Get
            Set(ByVal value As String)
                Me.nameField = value
            End Set
        End Property

        '''<remarks/>
        <System.Xml.Serialization.XmlAttributeAttribute(DataType:="normalizedString")>
        Public Property code() As String
            Get
                Return Me.codeField
            End Get
            Set(ByVal value As String)
                Me.codeField = value
            End Set
        End Property

        '''<remarks/>
        <System.Xml.Serialization.XmlAttributeAttribute(DataType:="normalizedString")>
        Public Property version() As String
            Get
                Return Me.versionField
            End Get
            Set(ByVal value As String)
                Me.versionField = value
            End Set
        End Property

        '''<remarks/>
        <System.Xml.Serialization.XmlAttributeAttribute()>
        Public Property status() As ConceptTemplateStatus
            Get
                Return Me.statusField
            End Get
            Set(ByVal value As ConceptTemplateStatus)
                Me.statusField = value
            End Set
        End Property

        '''<remarks/>
        <System.Xml.Serialization.XmlIgnoreAttribute()>
        Public Property statusSpecified() As Boolean
            Get
                Return Me.statusSpecifiedField
            End Get
            Set(ByVal value As Boolean)
                Me.statusSpecifiedField = value
            End Set
        End Property

        '''<remarks/>
        <System.Xml.Serialization.XmlAttributeAttribute(DataType:="normalizedString")>
        Public Property author() As String
            Get
                Return Me.authorField
            End Get
            Set(ByVal value As String)
                Me.authorField = value
            End Set
        End Property

        '''<remarks/>
        <System.Xml.Serialization.XmlAttributeAttribute(DataType:="normalizedString")>
        Public Property owner() As String
            Get
                Return Me.ownerField
            End Get
            Set(ByVal value As String)
                Me.ownerField = value
            End Set
        End Property

        '''<remarks/>
        <System.Xml.Serialization.XmlAttributeAttribute(DataType:="normalizedString")>
        Public Property copyright() As String
            Get
                Return Me.copyrightField
            End Get
            Set(ByVal value As String)
                Me.copyrightField = value
            End Set
        End Property

        '''<remarks/>
        <System.Xml.Serialization.XmlAttributeAttribute()>
        Public Property applicableSchema() As String()
            Get
                Return Me.applicableSchemaField
            End Get
            Set(ByVal value As String())
                ' The setter stores the caller's array itself, so later changes the caller makes
                ' to that array also show up in this object.
                Me.applicableSchemaField = value
            End Set
        End Property

        '''<remarks/>
        <System.Xml.Serialization.XmlAttributeAttribute(DataType:="normalizedString")>
        Public Property applicableEntity() As String()
            Get
                Return Me.applicableEntityField
            End Get
            Set(ByVal value As String())
                Me.applicableEntityField = value
            End Set
        End Property

        '''<remarks/>
        <System.Xml.Serialization.XmlAttributeAttribute(),
         System.ComponentModel.DefaultValueAttribute(False)>
        Public Property isPartial() As Boolean
            Get
                ' When False, the attribute is not written at all because of DefaultValue. A file
                ' with isPartial="false" and one without it therefore load the same.
                Return Me.isPartialField
            End Get
            Set(ByVal value As Boolean)
                Me.isPartialField = value
            End Set
        End Property
    End Class
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "4.6.81.0"),
     System.SerializableAttribute(),
     System.Diagnostics.DebuggerStepThroughAttribute(),
     System.ComponentModel.DesignerCategoryAttribute("code"),
     System.Xml.Serialization.XmlTypeAttribute(AnonymousType:=True, [Namespace]:="http://buildingsmart-tech.org/mvd/XML/1.1")>
    Public Class DefinitionsDefinition

        ''' <summary>
        ''' Maps to a single Body child of the Definition element. It is Nothing when that child is
        ''' absent, so readers must check it before touching Value or lang.
        ''' </summary>
        Private bodyField As DefinitionsDefinitionBody

        ''' <summary>
        ''' Uses XmlElement instead of XmlArrayItem, so Link elements sit directly inside Definition
        ''' with no wrapper, one element per item. IsNullable True writes a Nothing item as a Link
        ''' marked xsi:nil instead of dropping it, so the item count and positions survive a round
        ''' trip.
        ''' </summary>
        Private linkField() As DefinitionsDefinitionLink

        '''<remarks/>
        Public Property Body() As DefinitionsDefinitionBody
            Get
                Return Me.bodyField
            End Get
            Set(ByVal value As DefinitionsDefinitionBody)
                Me.bodyField = value
            End Set
        End Property

        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute("Link", IsNullable:=True)>
        Public Property Link() As DefinitionsDefinitionLink()
            Get
                Return Me.linkField
            End Get
            Set(ByVal value As DefinitionsDefinitionLink())
                Me.linkField = value
            End Set
        End Property
    End Class

    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "4.6.81.0"),
     System.SerializableAttribute(),
     System.Diagnostics.DebuggerStepThroughAttribute(),
     System.ComponentModel.DesignerCategoryAttribute("code"),
     System.Xml.Serialization.XmlTypeAttribute(AnonymousType:=True, [Namespace]:="http://buildingsmart-tech.org/mvd/XML/1.1")>
    Public Class DefinitionsDefinitionBody

        ''' <summary>
        ''' Holds "en" unless the file or caller sets otherwise, because the constructor assigns it
        ''' before any attribute is read.
        ''' </summary>
        Private langField As String

        ''' <summary>
        ''' A space-separated list attribute like applicableSchema: tags="a b c" loads as a
        ''' three-item array, and Nothing writes no tags attribute at all.
        ''' </summary>
        Private tagsField As String()

        ''' <summary>
        ''' Holds the element's text content, not an attribute, so the definition text sits between
        ''' the Body tags while lang and tags sit on the same element as attributes.
        ''' </summary>
        Private valueField As String

        ''' <summary>
        ''' XmlSerializer needs a public parameterless constructor and runs it before reading any
        ''' attribute, so values found in the file overwrite what is set here.
        ''' </summary>
        Public Sub New()
            MyBase.New

            ' XmlSerializer does not apply DefaultValue when reading; it only uses it to skip
            ' writing. Setting "en" here makes a Body without a lang attribute load as "en",
            ' matching the omission of "en" on write. Changing one of the two values without the
            ' other breaks round trips.
            Me.langField = "en"
        End Sub

        '''<remarks/>
        <System.Xml.Serialization.XmlAttributeAttribute(DataType:="language"),
        System.ComponentModel.DefaultValueAttribute("en")>
        Public Property lang() As String
            Get
                Return Me.langField
            End Get
            Set
                ' This Set declares no parameter, so VB supplies the implicit String value
                ' parameter, which behaves like the explicit parameters on the other setters.
                Me.langField = value
            End Set
        End Property

        '''<remarks/>
        <System.Xml.Serialization.XmlAttributeAttribute(DataType:="normalizedString")>
        Public Property tags() As String()
            Get
                Return Me.tagsField
            End Get
            Set(ByVal value As String())
                Me.tagsField = value
            End Set
        End Property

        '''<remarks/>
        <System.Xml.Serialization.XmlTextAttribute()>
        Public Property Value() As String
            Get
                ' XmlText binds this to the character data of Body, so mixing child elements into
                ' Body would not land here.
                Return Me.valueField
            End Get
            Set(ByVal value As String)
                Me.valueField = value
            End Set
        End Property
    End Class

    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "4.6.81.0"),
     System.SerializableAttribute(),
     System.Diagnostics.DebuggerStepThroughAttribute(),
     System.ComponentModel.DesignerCategoryAttribute("code"),
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://buildingsmart-tech.org/mvd/XML/1.1")>
    Public Class GenericReference

        ''' <summary>
        ''' Only the referenced identifier text is stored. Nothing here looks it up, so a ref with
        ''' no matching target loads without error and has to be resolved by whoever reads the tree.
        ''' </summary>
        Private refField As String

        ''' <summary>
        ''' Declared with the anyURI schema type but held as a plain String, so it is not parsed
        ''' into a Uri object.
        ''' </summary>
        Private hrefField As String

        '''<remarks/>
        <System.Xml.Serialization.XmlAttributeAttribute(DataType:="normalizedString")>
        Public Property ref() As String
            Get
                Return Me.refField
            End Get
            Set(ByVal value As String)
                Me.refField = value
            End Set
        End Property

        '''<remarks/>
        <System.Xml.Serialization.XmlAttributeAttribute(DataType:="anyURI")>
        Public Property href() As String
            Get
                Return Me.hrefField
            End Get
            Set(ByVal value As String)
                Me.hrefField = value
            End Set
        End Property
    End Class

    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "4.6.81.0"),
     System.SerializableAttribute(),
     System.Diagnostics.DebuggerStepThroughAttribute(),
     System.ComponentModel.DesignerCategoryAttribute("code"),
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://buildingsmart-tech.org/mvd/XML/1.1"),
     System.Xml.Serialization.XmlRootAttribute([Namespace]:="http://buildingsmart-tech.org/mvd/XML/1.1", IsNullable:=True)>
    Public Class AttributeRule

        ''' <summary>
        ''' Written as an EntityRules child whose content comes from AttributeRuleEntityRules. Each
        ''' EntityRule there can carry AttributeRules again, so the two rule types alternate down
        ''' the tree to any depth.
        ''' </summary>
        Private entityRulesField As AttributeRuleEntityRules

        ''' <summary>
        ''' Has its own wrapper type, AttributeRuleConstraints, which is shaped like
        ''' EntityRuleConstraints but is a distinct VB type.
        ''' </summary>
        Private constraintsField As AttributeRuleConstraints

        ''' <summary>
        ''' The attribute name is AttributeName, taken from the property because none is given. The
        ''' capitalisation differs from uuid and name elsewhere, and XML matching is case-sensitive,
        ''' so property spelling must follow the files exactly.
        ''' </summary>
        Private attributeNameField As String

        ''' <summary>
        ''' Typed as normalizedString, unlike Description below, which is a plain string attribute.
        ''' </summary>
        Private ruleIDField As String

        Private descriptionField As String

        '''<remarks/>
        Public Property EntityRules() As AttributeRuleEntityRules
            Get
                Return Me.entityRulesField
            End Get
            Set(ByVal value As AttributeRuleEntityRules)
                Me.entityRulesField = value
            End Set
        End Property

        '''<remarks/>
        Public Property Constraints() As AttributeRuleConstraints
            Get
                ' Nothing when the rule has no Constraints element. Constraint expressions are
                ' only stored, never evaluated here.
                Return Me.constraintsField
            End Get
            Set(ByVal value As AttributeRuleConstraints)
                Me.constraintsField = value
            End Set
        End Property

        '''<remarks/>
        <System.Xml.Serialization.XmlAttributeAttribute()>
        Public Property AttributeName() As String
            Get
                Return Me.attributeNameField
            End Get
            Set(ByVal value As String)
                Me.attributeNameField = value
            End Set
        End Property

        '''<remarks/>
        <System.Xml.Serialization.XmlAttributeAttribute(DataType:="normalizedString")>
        Public Property RuleID() As String
            Get
                Return Me.ruleIDField
            End Get
            Set(ByVal value As String)
                Me.ruleIDField = value
            End Set
        End Property

        '''<remarks/>
        <System.Xml.Serialization.XmlAttributeAttribute()>
        Public Property Description() As String
            Get
                Return Me.descriptionField
            End Get
            Set(ByVal value As String)
                Me.descriptionField = value
            End Set
        End Property
    End Class

    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "4.6.81.0"),
     System.SerializableAttribute(),
     System.Diagnostics.DebuggerStepThroughAttribute(),
     System.ComponentModel.DesignerCategoryAttribute("code"),
     System.Xml.Serialization.XmlTypeAttribute(AnonymousType:=True, [Namespace]:="http://buildingsmart-tech.org/mvd/XML/1.1")>
    Public Class AttributeRuleEntityRules

        ''' <summary>
        ''' XmlElement with a name writes each item as its own EntityRule element directly under
        ''' EntityRules. The EntityRules element itself is this class, not an array wrapper. Nothing
        ''' items are skipped on write because IsNullable is not set.
        ''' </summary>
        Private entityRuleField() As [EntityRule]

        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute("EntityRule")>
        Public Property EntityRule() As [EntityRule]()
            Get
                Return Me.entityRuleField
            End Get
            Set(ByVal value As [EntityRule]())
                Me.entityRuleField = value
            End Set
        End Property
    End Class

    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "4.6.81.0"),
     System.SerializableAttribute(),
     System.Diagnostics.DebuggerStepThroughAttribute(),
     System.ComponentModel.DesignerCategoryAttribute("code"),
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://buildingsmart-tech.org/mvd/XML/1.1"),
     System.Xml.Serialization.XmlRootAttribute([Namespace]:="http://buildingsmart-tech.org/mvd/XML/1.1", IsNullable:=False)>
    Public Class [EntityRule]

        ''' <summary>
        ''' Nothing unless the EntityRule has a References child. When present, it holds one
        ''' template reference and an IdPrefix, both only stored.
        ''' </summary>
        Private referencesField As EntityRuleReferences

        ''' <summary>
        ''' The branch that leads back to AttributeRule, continuing the alternating rule tree.
        ''' </summary>
        Private attributeRulesField As EntityRuleAttributeRules

        ''' <summary>
        ''' Separate from AttributeRuleConstraints, so an expression list cannot be moved between
        ''' the two rule kinds without copying into the other item type.
        ''' </summary>
        Private constraintsField As EntityRuleConstraints

        Private entityNameField As String

        Private ruleIDField As String

        Private descriptionField As String

        '''<remarks/>
        Public Property References() As EntityRuleReferences
            Get
                Return Me.referencesField
            End Get
            Set(ByVal value As EntityRuleReferences)
                Me.referencesField = value
            End Set
        End Property

        '''<remarks/>
        Public Property AttributeRules() As EntityRuleAttributeRules
            Get
                Return Me.attributeRulesField
            End Get
            Set(ByVal value As EntityRuleAttributeRules)
                Me.attributeRulesField = value
            End Set
        End Property

        '''<remarks/>
        Public Property Constraints() As EntityRuleConstraints
            Get
                Return Me.constraintsField
            End Get
            Set(ByVal value As EntityRuleConstraints)
                Me.constraintsField = value
            End Set
        End Property

        '''<remarks/>
        <System.Xml.Serialization.XmlAttributeAttribute()>
        Public Property EntityName() As String
            Get
                ' Kept as given in the file. Nothing here checks it against any schema's entity
                ' names.
                Return Me.entityNameField
            End Get
            Set(ByVal value As String)
                Me.entityNameField = value
            End Set
        End Property

        '''<remarks/>
        <System.Xml.Serialization.XmlAttributeAttribute(DataType:="normalizedString")>
        Public Property RuleID() As String
            Get
                Return Me.ruleIDField
            End Get
            Set(ByVal value As String)
                Me.ruleIDField = value
            End Set
        End Property

        '''<remarks/>
        <System.Xml.Serialization.XmlAttributeAttribute()>
        Public Property Description() As String
            Get
                Return Me.descriptionField
            End Get
            Set(ByVal value As String)
                Me.descriptionField = value
            End Set
        End Property
    End Class

    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "4.6.81.0"),
     System.SerializableAttribute(),
     System.Diagnostics.DebuggerStepThroughAttribute(),
     System.ComponentModel.DesignerCategoryAttribute("code"),
     System.Xml.Serialization.XmlTypeAttribute(AnonymousType:=True, [Namespace]:="http://buildingsmart-tech.org/mvd/XML/1.1")>
    Public Class EntityRuleReferences

        ''' <summary>
        ''' A single Template child, not an array, so only one template can be referenced per
        ''' References element.
        ''' </summary>
        Private templateField As GenericReference

        ''' <summary>
        ''' Stored as text only; nothing here applies it to any identifier.
        ''' </summary>
        Private idPrefixField As String

        '''<remarks/>
        Public Property Template() As GenericReference
            Get
                Return Me.templateField
            End Get
            Set(ByVal value As GenericReference)
                Me.templateField = value
            End Set
        End Property

        '''<remarks/>
        <System.Xml.Serialization.XmlAttributeAttribute(DataType:="normalizedString")>
        Public Property IdPrefix() As String
            Get
                Return Me.idPrefixField
            End Get
            Set(ByVal value As String)
                Me.idPrefixField = value
            End Set
        End Property
    End Class

    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "4.6.81.0"),
     System.SerializableAttribute(),
     System.Diagnostics.DebuggerStepThroughAttribute(),
     System.ComponentModel.DesignerCategoryAttribute("code"),
     System.Xml.Serialization.XmlTypeAttribute(AnonymousType:=True, [Namespace]:="http://buildingsmart-tech.org/mvd/XML/1.1")>
    Public Class EntityRuleAttributeRules

        ''' <summary>
        ''' IsNullable True keeps Nothing items as nil AttributeRule elements on write. Code reading
        ''' this array can therefore meet Nothing entries even in a file-loaded tree.
        ''' </summary>
        Private attributeRuleField() As AttributeRule

        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute("AttributeRule", IsNullable:=True)>
        Public Property AttributeRule() As AttributeRule()
            Get
                Return Me.attributeRuleField
            End Get
            Set(ByVal value As AttributeRule())
                Me.attributeRuleField = value
            End Set
        End Property
    End Class

    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "4.6.81.0"),
     System.SerializableAttribute(),
     System.Diagnostics.DebuggerStepThroughAttribute(),
     System.ComponentModel.DesignerCategoryAttribute("code"),
     System.Xml.Serialization.XmlTypeAttribute(AnonymousType:=True, [Namespace]:="http://buildingsmart-tech.org/mvd/XML/1.1")>
    Public Class EntityRuleConstraints

        ''' <summary>
        ''' Repeated Constraint elements directly inside the Constraints element, one per item, with
        ''' no extra wrapper.
        ''' </summary>
        Private constraintField() As EntityRuleConstraintsConstraint

        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute("Constraint")>
        Public Property Constraint() As EntityRuleConstraintsConstraint()
            Get
                Return Me.constraintField
            End Get
            Set(ByVal value As EntityRuleConstraintsConstraint())
                Me.constraintField = value
            End Set
        End Property
    End Class

    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "4.6.81.0"),
     System.SerializableAttribute(),
     System.Diagnostics.DebuggerStepThroughAttribute(),
     System.ComponentModel.DesignerCategoryAttribute("code"),
     System.Xml.Serialization.XmlTypeAttribute(AnonymousType:=True, [Namespace]:="http://buildingsmart-tech.org/mvd/XML/1.1")>
    Public Class EntityRuleConstraintsConstraint

        ''' <summary>
        ''' The constraint text is held raw. No member parses or evaluates it, so a malformed
        ''' expression loads as easily as a valid one.
        ''' </summary>
        Private expressionField As String

        '''<remarks/>
        <System.Xml.Serialization.XmlAttributeAttribute()>
        Public Property Expression() As String
            Get
                Return Me.expressionField
            End Get
            Set(ByVal value As String)
                Me.expressionField = value
            End Set
        End Property
    End Class

    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "4.6.81.0"),
     System.SerializableAttribute(),
     System.Diagnostics.DebuggerStepThroughAttribute(),
     System.ComponentModel.DesignerCategoryAttribute("code"),
     System.Xml.Serialization.XmlTypeAttribute(AnonymousType:=True, [Namespace]:="http://buildingsmart-tech.org/mvd/XML/1.1")>
    Public Class AttributeRuleConstraints

        ''' <summary>
        ''' Same XML shape as EntityRuleConstraints, with Constraint elements carrying an Expression
        ''' attribute, but a different item type. Code that handles both kinds of constraints needs
        ''' a branch for each.
        ''' </summary>
        Private constraintField() As AttributeRuleConstraintsConstraint

        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute("Constraint")>
        Public Property Constraint() As AttributeRuleConstraintsConstraint()
            Get
                Return Me.constraintField
            End Get
            Set(ByVal value As AttributeRuleConstraintsConstraint())
                Me.constraintField = value
            End Set
        End Property
    End Class

    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "4.6.81.0"),
     System.SerializableAttribute(),
     System.Diagnostics.DebuggerStepThroughAttribute(),
     System.ComponentModel.DesignerCategoryAttribute("code"),
     System.Xml.Serialization.XmlTypeAttribute(AnonymousType:=True, [Namespace]:="http://buildingsmart-tech.org/mvd/XML/1.1")>
    Public Class AttributeRuleConstraintsConstraint

        ''' <summary>
        ''' Raw expression text, as in EntityRuleConstraintsConstraint, with no parsing here.
        ''' </summary>
        Private expressionField As String

        '''<remarks/>
        <System.Xml.Serialization.XmlAttributeAttribute()>
        Public Property Expression() As String
            Get
                Return Me.expressionField
            End Get
            Set(ByVal value As String)
                Me.expressionField = value
            End Set
        End Property
    End Class
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "4.6.81.0"),
     System.SerializableAttribute(),
     System.Diagnostics.DebuggerStepThroughAttribute(),
     System.ComponentModel.DesignerCategoryAttribute("code"),
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://buildingsmart-tech.org/mvd/XML/1.1"),
     System.Xml.Serialization.XmlRootAttribute([Namespace]:="http://buildingsmart-tech.org/mvd/XML/1.1", IsNullable:=False)>
    Public Class ModelView

        ''' <summary>
        ''' The exchange requirements of this view, in a wrapper element; a view without them leaves
        ''' this Nothing.
        ''' </summary>
        Private exchangeRequirementsField() As ModelViewExchangeRequirement

        ''' <summary>
        ''' One ConceptRoot element per root entity, inside a Roots wrapper.
        ''' </summary>
        Private rootsField() As ConceptRoot

        ''' <summary>
        ''' Plain text, not checked for uniqueness against other views or templates.
        ''' </summary>
        Private uuidField As String

        Private nameField As String

        ''' <summary>
        ''' A single String here, unlike ConceptTemplate.applicableSchema, which is a list. A view
        ''' attribute holding several space-separated names loads as one string and is not split.
        ''' </summary>
        Private applicableSchemaField As String

        '''<remarks/>
        <System.Xml.Serialization.XmlArrayItemAttribute("ExchangeRequirement", IsNullable:=False)>
        Public Property ExchangeRequirements() As ModelViewExchangeRequirement()
            Get
                ' Nothing when the view has no ExchangeRequirements element. Callers matching
                ' Concept requirements against these must handle that case.
                Return Me.exchangeRequirementsField
            End Get
            Set(ByVal value As ModelViewExchangeRequirement())
                Me.exchangeRequirementsField = value
            End Set
        End Property

        '''<remarks/>
        <System.Xml.Serialization.XmlArrayItemAttribute(IsNullable:=False)>
        Public Property Roots() As ConceptRoot()
            Get
                ' Each ConceptRoot holds its own Concepts, so the concepts of a view are spread
                ' across its roots and not kept in one list.
                Return Me.rootsField
            End Get
            Set(ByVal value As ConceptRoot())
                Me.rootsField = value
            End Set
        End Property

        '''<remarks/>
        <System.Xml.Serialization.XmlAttributeAttribute(DataType:="normalizedString")>
        Public Property uuid() As String
            Get
                Return Me.uuidField
            End Get
            Set(ByVal value As String)
                Me.uuidField = value
            End Set
        End Property

        '''<remarks/>
        <System.Xml.Serialization.XmlAttributeAttribute(DataType:="normalizedString")>
        Public Property name() As String
            Get
                Return Me.nameField
            End Get
            Set(ByVal value As String)
                Me.nameField = value
            End Set
        End Property

        '''<remarks/>
        <System.Xml.Serialization.XmlAttributeAttribute()>
        Public Property applicableSchema() As String
            Get
                Return Me.applicableSchemaField
            End Get
            Set(ByVal value As String)
                Me.applicableSchemaField = value
            End Set
        End Property
    End Class

    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "4.6.81.0"),
     System.SerializableAttribute(),
     System.Diagnostics.DebuggerStepThroughAttribute(),
     System.ComponentModel.DesignerCategoryAttribute("code"),
     System.Xml.Serialization.XmlTypeAttribute(AnonymousType:=True, [Namespace]:="http://buildingsmart-tech.org/mvd/XML/1.1")>
    Public Class ModelViewExchangeRequirement

        ''' <summary>
        ''' Concept requirements point at an exchange requirement through this uuid.
        ''' </summary>
        Private uuidField As String

        ''' <summary>
        ''' Display text only; matching against concept requirements goes through uuid, not through
        ''' this name.
        ''' </summary>
        Private nameField As String

        '''<remarks/>
        <System.Xml.Serialization.XmlAttributeAttribute(DataType:="normalizedString")>
        Public Property uuid() As String
            Get
                Return Me.uuidField
            End Get
            Set(ByVal value As String)
                Me.uuidField = value
            End Set
        End Property

        '''<remarks/>
        <System.Xml.Serialization.XmlAttributeAttribute(DataType:="normalizedString")>
        Public Property name() As String
            Get
                Return Me.nameField
            End Get
            Set(ByVal value As String)
                Me.nameField = value
            End Set
        End Property
    End Class

    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "4.6.81.0"),
     System.SerializableAttribute(),
     System.Diagnostics.DebuggerStepThroughAttribute(),
     System.ComponentModel.DesignerCategoryAttribute("code"),
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://buildingsmart-tech.org/mvd/XML/1.1"),
     System.Xml.Serialization.XmlRootAttribute([Namespace]:="http://buildingsmart-tech.org/mvd/XML/1.1", IsNullable:=False)>
    Public Class ConceptRoot

        ''' <summary>
        ''' Nothing when the ConceptRoot has no Applicability element. When present, it pairs a
        ''' Template reference with a TemplateRules tree, the same pairing that Concept carries.
        ''' </summary>
        Private applicabilityField As ConceptRootApplicability

        ''' <summary>
        ''' A Concepts wrapper with one Concept element per item, named after the type. Nothing
        ''' items are dropped on write.
        ''' </summary>
        Private conceptsField() As Concept

        Private nameField As String

        ''' <summary>
        ''' One entity name as a plain normalizedString, not a list like applicableEntity on
        ''' ConceptTemplate.
        ''' </summary>
        Private applicableRootEntityField As String

        '''<remarks/>
        Public Property Applicability() As ConceptRootApplicability
            Get
                Return Me.applicabilityField
            End Get
            Set(ByVal value As ConceptRootApplicability)
                Me.applicabilityField = value
            End Set
        End Property

        '''<remarks/>
        <System.Xml.Serialization.XmlArrayItemAttribute(IsNullable:=False)>
        Public Property Concepts() As Concept()
            Get
                Return Me.conceptsField
            End Get
            Set(ByVal value As Concept())
                Me.conceptsField = value
            End Set
        End Property

        '''<remarks/>
        <System.Xml.Serialization.XmlAttributeAttribute(DataType:="normalizedString")>
        Public Property name() As String
            Get
                Return Me.nameField
            End Get
            Set(ByVal value As String)
                Me.nameField = value
            End Set
        End Property

        '''<remarks/>
        <System.Xml.Serialization.XmlAttributeAttribute(DataType:="normalizedString")>
        Public Property applicableRootEntity() As String
            Get
                Return Me.applicableRootEntityField
            End Get
            Set(ByVal value As String)
                Me.applicableRootEntityField = value
            End Set
        End Property
    End Class

    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "4.6.81.0"),
     System.SerializableAttribute(),
     System.Diagnostics.DebuggerStepThroughAttribute(),
     System.ComponentModel.DesignerCategoryAttribute("code"),
     System.Xml.Serialization.XmlTypeAttribute(AnonymousType:=True, [Namespace]:="http://buildingsmart-tech.org/mvd/XML/1.1")>
    Public Class ConceptRootApplicability

        ''' <summary>
        ''' Held only as a GenericReference; nothing here resolves it against mvdXML.Templates.
        ''' </summary>
        Private templateField As GenericReference

        ''' <summary>
        ''' The root of a possibly nested rule tree; see TemplateRules for how rules and groups
        ''' share one array.
        ''' </summary>
        Private templateRulesField As TemplateRules

        '''<remarks/>
        Public Property Template() As GenericReference
            Get
                Return Me.templateField
            End Get
            Set(ByVal value As GenericReference)
                Me.templateField = value
            End Set
        End Property

        '''<remarks/>
        Public Property TemplateRules() As TemplateRules
            Get
                Return Me.templateRulesField
            End Get
            Set(ByVal value As TemplateRules)
                Me.templateRulesField = value
            End Set
        End Property
    End Class

    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "4.6.81.0"),
     System.SerializableAttribute(),
     System.Diagnostics.DebuggerStepThroughAttribute(),
     System.ComponentModel.DesignerCategoryAttribute("code"),
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://buildingsmart-tech.org/mvd/XML/1.1"),
     System.Xml.Serialization.XmlRootAttribute([Namespace]:="http://buildingsmart-tech.org/mvd/XML/1.1", IsNullable:=False)>
    Public Class Concept

        ''' <summary>
        ''' Identifies the template this concept uses only by the ref text in GenericReference.
        ''' Looking it up in the loaded templates is left to the caller.
        ''' </summary>
        Private templateField As GenericReference

        ''' <summary>
        ''' A Requirements wrapper with one Requirement element per item, each typed
        ''' RequirementsRequirement. Nothing when the concept lists no requirements.
        ''' </summary>
        Private requirementsField() As RequirementsRequirement

        ''' <summary>
        ''' Can be Nothing. When set, its Items mix single rules and nested groups.
        ''' </summary>
        Private templateRulesField As TemplateRules

        Private nameField As String

        '''<remarks/>
        Public Property Template() As GenericReference
            Get
                Return Me.templateField
            End Get
            Set(ByVal value As GenericReference)
                Me.templateField = value
            End Set
        End Property

        '''<remarks/>
        <System.Xml.Serialization.XmlArrayItemAttribute("Requirement", IsNullable:=False)>
        Public Property Requirements() As RequirementsRequirement()
            Get
                Return Me.requirementsField
            End Get
            Set(ByVal value As RequirementsRequirement())
                Me.requirementsField = value
            End Set
        End Property

        '''<remarks/>
        Public Property TemplateRules() As TemplateRules
            Get
                Return Me.templateRulesField
            End Get
            Set(ByVal value As TemplateRules)
                Me.templateRulesField = value
            End Set
        End Property

        '''<remarks/>
        <System.Xml.Serialization.XmlAttributeAttribute(DataType:="normalizedString")>
        Public Property name() As String
            Get
                Return Me.nameField
            End Get
            Set(ByVal value As String)
                Me.nameField = value
            End Set
        End Property
    End Class

    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "4.6.81.0"),
     System.SerializableAttribute(),
     System.Diagnostics.DebuggerStepThroughAttribute(),
     System.ComponentModel.DesignerCategoryAttribute("code"),
     System.Xml.Serialization.XmlTypeAttribute(AnonymousType:=True, [Namespace]:="http://buildingsmart-tech.org/mvd/XML/1.1")>
    Public Class RequirementsRequirement

        ''' <summary>
        ''' Only a uuid string. A value that matches no exchange requirement of any view loads
        ''' without error, and nothing here detects it.
        ''' </summary>
        Private exchangeRequirementField As String

        ''' <summary>
        ''' Written as an attribute named requirement after the property, using the XML names its
        ''' type defines for each value.
        ''' </summary>
        Private requirementField As RequirementsRequirementRequirement

        '''<remarks/>
        <System.Xml.Serialization.XmlAttributeAttribute(DataType:="normalizedString")>
        Public Property exchangeRequirement() As String
            Get
                Return Me.exchangeRequirementField
            End Get
            Set(ByVal value As String)
                Me.exchangeRequirementField = value
            End Set
        End Property

        '''<remarks/>
        <System.Xml.Serialization.XmlAttributeAttribute()>
        Public Property requirement() As RequirementsRequirementRequirement
            Get
                Return Me.requirementField
            End Get
            Set(ByVal value As RequirementsRequirementRequirement)
                Me.requirementField = value
            End Set
        End Property
    End Class

    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "4.6.81.0"),
     System.SerializableAttribute(),
     System.Diagnostics.DebuggerStepThroughAttribute(),
     System.ComponentModel.DesignerCategoryAttribute("code"),
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://buildingsmart-tech.org/mvd/XML/1.1"),
     System.Xml.Serialization.XmlRootAttribute([Namespace]:="http://buildingsmart-tech.org/mvd/XML/1.1", IsNullable:=False)>
    Public Class TemplateRules

        ''' <summary>
        ''' TemplateRule and nested TemplateRules elements share this one array in document order,
        ''' so a rule and a group can be told apart only by the type of each item.
        ''' </summary>
        Private itemsField() As Object

        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute("TemplateRule", GetType(TemplateRulesTemplateRule)),
         System.Xml.Serialization.XmlElementAttribute("TemplateRules", GetType(TemplateRules))>
        Public Property Items() As Object()
            Get
                ' Items come back as Object. Option Strict forbids late-bound calls on them, so
                ' callers must test each with TypeOf or TryCast. Assigning an item of any other
                ' type makes XmlSerializer fail on write, since only the two mapped types have
                ' element names.
                Return Me.itemsField
            End Get
            Set(ByVal value As Object())
                Me.itemsField = value
            End Set
        End Property
    End Class

    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "4.6.81.0"),
     System.SerializableAttribute(),
     System.Diagnostics.DebuggerStepThroughAttribute(),
     System.ComponentModel.DesignerCategoryAttribute("code"),
     System.Xml.Serialization.XmlTypeAttribute(AnonymousType:=True, [Namespace]:="http://buildingsmart-tech.org/mvd/XML/1.1")>
    Public Class TemplateRulesTemplateRule

        ''' <summary>
        ''' The parameters are held as one unparsed string; splitting or interpreting them is left
        ''' to the code that reads the rule.
        ''' </summary>
        Private parametersField As String

        '''<remarks/>
        <System.Xml.Serialization.XmlAttributeAttribute()>
        Public Property Parameters() As String
            Get
                Return Me.parametersField
            End Get
            Set(ByVal value As String)
                Me.parametersField = value
            End Set
        End Property
    End Class
End Namespace
