Namespace Simplebim.mvdXML
#Region "Enums"

    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "4.6.81.0"),  _
     System.SerializableAttribute(),  _
     System.Xml.Serialization.XmlTypeAttribute(AnonymousType:=true, Namespace:="http://buildingsmart-tech.org/mvd/XML/1.1")>  _
    Public Enum ConceptTemplateStatus

        '''<remarks/>
        sample

        '''<remarks/>
        proposal

        '''<remarks/>
        draft

        '''<remarks/>
        candidate

        '''<remarks/>
        final

        '''<remarks/>
        deprecated
    End Enum

    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "4.6.81.0"),  _
     System.SerializableAttribute(),  _
     System.Xml.Serialization.XmlTypeAttribute(AnonymousType:=true, Namespace:="http://buildingsmart-tech.org/mvd/XML/1.1")>  _
    Public Enum DefinitionsDefinitionLinkCategory

        '''<remarks/>
        definition

        '''<remarks/>
        agreement

        '''<remarks/>
        diagram

        '''<remarks/>
        instantiation

        '''<remarks/>
        example
    End Enum

    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "4.6.81.0"),  _
     System.SerializableAttribute(),  _
     System.Xml.Serialization.XmlTypeAttribute(AnonymousType:=true, Namespace:="http://buildingsmart-tech.org/mvd/XML/1.1")>  _
    Public Enum RequirementsRequirementRequirement

        '''<remarks/>
        mandatory

        '''<remarks/>
        recommended

        '''<remarks/>
        <System.Xml.Serialization.XmlEnumAttribute("not-relevant")>  _
        [notrelevant]

        '''<remarks/>
        <System.Xml.Serialization.XmlEnumAttribute("not-recommended")>  _
        [notrecommended]

        '''<remarks/>
        excluded
    End Enum

    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "4.6.81.0"),  _
     System.SerializableAttribute(),  _
     System.Xml.Serialization.XmlTypeAttribute(AnonymousType:=true, Namespace:="http://buildingsmart-tech.org/mvd/XML/1.1")>  _
    Public Enum TemplateRulesOperator

        '''<remarks/>
        [and]

        '''<remarks/>
        [or]

        '''<remarks/>
        [not]

        '''<remarks/>
        nand

        '''<remarks/>
        nor

        '''<remarks/>
        [xor]

        '''<remarks/>
        nxor
    End Enum

    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "4.6.81.0"),  _
     System.SerializableAttribute(),  _
     System.Xml.Serialization.XmlTypeAttribute(Namespace:="http://buildingsmart-tech.org/mvd/XML/1.1")>  _
    Public Enum applicability

        '''<remarks/>
        export

        '''<remarks/>
        import

        '''<remarks/>
        both
    End Enum

#End Region
End Namespace
