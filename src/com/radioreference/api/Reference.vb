' Defines the data types exchanged with a SOAP-encoded web service, plus result wrappers for its
' asynchronous calls. Each data class stores private backing fields and exposes them through
' get/set properties that keep and return values unchanged, with no validation. The SoapType
' attribute places every data class in the service's soap2 namespace under its own class name, so
' class names are part of the wire format. Trs and TrsSite are the composite records: they hold
' arrays of the smaller classes (ctid, stid, trsSysidDef, trsBandplanDef, TrsSiteLicense,
' TrsSiteFreq) and a single TrsFleetmap. Each CompletedEventArgs class is built by same-assembly
' code from an object array whose element 0 is the call's return value. Its Result property
' rethrows any recorded failure or cancellation before casting that element.
Option Compare Text
Option Strict Off
Option Explicit On

Imports System
Imports System.ComponentModel
Imports System.Diagnostics
Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.Xml.Serialization

Namespace com.radioreference.api
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.0.30319.18408"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.SoapTypeAttribute([Namespace]:="http://api.radioreference.com/soap2")>  _
    Partial Public Class Country
        
        ''' <summary>
        ''' Integer backing fields start at 0, so a Country whose coid was never set, or was absent
        ''' when the object was read, reports 0 and cannot be told apart from a genuine 0.
        ''' </summary>
        Private coidField As Integer
        
        ''' <summary>
        ''' String fields start as Nothing, so code reading countryName must check for Nothing
        ''' before calling string methods on it.
        ''' </summary>
        Private countryNameField As String
        
        ''' <summary>
        ''' Private field names matter only to field-based serialization enabled by the Serializable
        ''' attribute. The SOAP message is built from the public property names instead, so renaming
        ''' countryCodeField affects the former and renaming countryCode the latter.
        ''' </summary>
        Private countryCodeField As String
        
        '''<remarks/>
        Public Property coid() As Integer
            Get
                ' Returns the field directly. Every property in the data classes of this file
                ' follows this pattern, so a read has no side effects and no cost beyond the field
                ' access.
                Return Me.coidField
            End Get
            Set
                ' Stores Value with no range check, so zero or negative ids are kept as given.
                Me.coidField = Value
            End Set
        End Property
        
        '''<remarks/>
        Public Property countryName() As String
            Get
                ' No trimming or case change happens here; the name comes back exactly as stored.
                Return Me.countryNameField
            End Get
            Set
                Me.countryNameField = Value
            End Set
        End Property
        
        '''<remarks/>
        Public Property countryCode() As String
            Get
                Return Me.countryCodeField
            End Get
            Set
                ' The setter accepts any string, including Nothing, and does not check its length
                ' or format.
                Me.countryCodeField = Value
            End Set
        End Property
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.0.30319.18408"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.SoapTypeAttribute([Namespace]:="http://api.radioreference.com/soap2")>  _
    Partial Public Class trsVoiceDef
        
        ''' <summary>
        ''' This sType is an Integer of its own, separate from the sType fields on trsFlavorDef,
        ''' trsTypeDef and Trs. Nothing in this file relates them, so matching a voice entry to a
        ''' system by value is up to the calling code.
        ''' </summary>
        Private sTypeField As Integer
        
        ''' <summary>
        ''' Plain Integer key held next to its description in sVoiceDescrField; the pair is stored
        ''' as received and neither field is derived from the other.
        ''' </summary>
        Private sVoiceField As Integer
        
        ''' <summary>
        ''' Nothing until set; the description is not looked up from sVoice here.
        ''' </summary>
        Private sVoiceDescrField As String
        
        '''<remarks/>
        Public Property sType() As Integer
            Get
                ' Like every accessor in these classes, this getter is marked step-through by the
                ' class attribute, so a debugger steps over it.
                Return Me.sTypeField
            End Get
            Set
                Me.sTypeField = Value
            End Set
        End Property
        
        '''<remarks/>
        Public Property sVoice() As Integer
            Get
                Return Me.sVoiceField
            End Get
            Set
                Me.sVoiceField = Value
            End Set
        End Property
        
        '''<remarks/>
        Public Property sVoiceDescr() As String
            Get
                Return Me.sVoiceDescrField
            End Get
            Set
                Me.sVoiceDescrField = Value
            End Set
        End Property
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.0.30319.18408"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.SoapTypeAttribute([Namespace]:="http://api.radioreference.com/soap2")>  _
    Partial Public Class trsFlavorDef
        
        ''' <summary>
        ''' Same shape as trsVoiceDef with a flavor code in place of a voice code. The two classes
        ''' share no base type, so code that handles both must treat them separately.
        ''' </summary>
        Private sTypeField As Integer
        
        ''' <summary>
        ''' Defaults to 0 like every Integer field here; a 0 can mean either an unset value or a
        ''' real code of 0.
        ''' </summary>
        Private sFlavorField As Integer
        
        ''' <summary>
        ''' Text paired with sFlavorField as delivered; changing sFlavor does not update it.
        ''' </summary>
        Private sFlavorDescrField As String
        
        '''<remarks/>
        Public Property sType() As Integer
            Get
                Return Me.sTypeField
            End Get
            Set
                Me.sTypeField = Value
            End Set
        End Property
        
        '''<remarks/>
        Public Property sFlavor() As Integer
            Get
                Return Me.sFlavorField
            End Get
            Set
                Me.sFlavorField = Value
            End Set
        End Property
        
        '''<remarks/>
        Public Property sFlavorDescr() As String
            Get
                Return Me.sFlavorDescrField
            End Get
            Set
                Me.sFlavorDescrField = Value
            End Set
        End Property
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.0.30319.18408"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.SoapTypeAttribute([Namespace]:="http://api.radioreference.com/soap2")>  _
    Partial Public Class trsTypeDef
        
        ''' <summary>
        ''' trsTypeDef carries only a code and its description, the smallest of the three
        ''' sType-keyed definition classes.
        ''' </summary>
        Private sTypeField As Integer
        
        ''' <summary>
        ''' Nothing until assigned; a missing description stays Nothing rather than becoming text.
        ''' </summary>
        Private sTypeDescrField As String
        
        '''<remarks/>
        Public Property sType() As Integer
            Get
                Return Me.sTypeField
            End Get
            Set
                Me.sTypeField = Value
            End Set
        End Property
        
        '''<remarks/>
        Public Property sTypeDescr() As String
            Get
                Return Me.sTypeDescrField
            End Get
            Set
                Me.sTypeDescrField = Value
            End Set
        End Property
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.0.30319.18408"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.SoapTypeAttribute([Namespace]:="http://api.radioreference.com/soap2")>  _
    Partial Public Class mode
        
        ''' <summary>
        ''' Backing field for mode1. The SoapElement attribute on that property makes it travel as
        ''' the element named mode, so the VB name and the wire name differ; renaming the property
        ''' leaves the message unchanged, but editing the attribute does not.
        ''' </summary>
        Private mode1Field As Integer
        
        ''' <summary>
        ''' Nothing until set; modeName is serialized under its own property name.
        ''' </summary>
        Private modeNameField As String
        
        '''<remarks/>
        <System.Xml.Serialization.SoapElementAttribute("mode")>  _
        Public Property mode1() As Integer
            Get
                ' The getter is the same plain field read as elsewhere. Only the serialized
                ' element name differs, because of the attribute above.
                Return Me.mode1Field
            End Get
            Set
                Me.mode1Field = Value
            End Set
        End Property
        
        '''<remarks/>
        Public Property modeName() As String
            Get
                Return Me.modeNameField
            End Get
            Set
                Me.modeNameField = Value
            End Set
        End Property
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.0.30319.18408"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.SoapTypeAttribute([Namespace]:="http://api.radioreference.com/soap2")>  _
    Partial Public Class TrsSiteFreq
        
        ''' <summary>
        ''' Integer with default 0; nothing here checks that it is unique within a site's siteFreqs
        ''' array, so duplicates are stored as given.
        ''' </summary>
        Private lcnField As Integer
        
        ''' <summary>
        ''' Held as Decimal, so a value such as 851.0125 keeps all four fractional digits exactly,
        ''' where a Double would store a nearby binary approximation. Comparisons and sums on it
        ''' stay exact.
        ''' </summary>
        Private freqField As Decimal
        
        ''' <summary>
        ''' Free text stored unchanged; Nothing when the element was absent.
        ''' </summary>
        Private useField As String
        
        '''<remarks/>
        Public Property lcn() As Integer
            Get
                Return Me.lcnField
            End Get
            Set
                Me.lcnField = Value
            End Set
        End Property
        
        '''<remarks/>
        Public Property freq() As Decimal
            Get
                ' Returns the exact Decimal stored, with no rounding or unit conversion.
                Return Me.freqField
            End Get
            Set
                Me.freqField = Value
            End Set
        End Property
        
        '''<remarks/>
        Public Property use() As String
            Get
                Return Me.useField
            End Get
            Set
                Me.useField = Value
            End Set
        End Property
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.0.30319.18408"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.SoapTypeAttribute([Namespace]:="http://api.radioreference.com/soap2")>  _
    Partial Public Class TrsSiteLicense
        
        ''' <summary>
        ''' TrsSiteLicense wraps one string so that TrsSite can carry a list of them as an array of
        ''' objects.
        ''' </summary>
        Private licenseField As String
        
        '''<remarks/>
        Public Property license() As String
            Get
                Return Me.licenseField
            End Get
            Set
                Me.licenseField = Value
            End Set
        End Property
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.0.30319.18408"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.SoapTypeAttribute([Namespace]:="http://api.radioreference.com/soap2")>  _
    Partial Public Class TrsSite
        
        ''' <summary>
        ''' Per-site record. siteId and sid are two independent Integers, and this class does not
        ''' check that sid matches any Trs.
        ''' </summary>
        Private siteIdField As Integer
        
        ''' <summary>
        ''' Shares its name with TalkgroupCat.sid, but nothing in this file links the two values.
        ''' </summary>
        Private sidField As Integer
        
        ''' <summary>
        ''' Integer with default 0. The class keeps siteNumber and zoneNumber side by side without
        ''' checking them against each other.
        ''' </summary>
        Private siteNumberField As Integer
        
        Private siteDescrField As String
        
        Private zoneNumberField As Integer
        
        Private zoneDescrField As String
        
        Private rfssField As Integer
        
        ''' <summary>
        ''' Kept as a string rather than a number, so any leading zeros or letters survive exactly
        ''' as sent.
        ''' </summary>
        Private nacField As String
        
        ''' <summary>
        ''' A single string, not an array; any list inside it stays in whatever text form it arrived
        ''' in, and no parsing happens here.
        ''' </summary>
        Private siteNeighborsField As String
        
        Private siteLocationField As String
        
        ''' <summary>
        ''' An Integer code kept next to the string siteCtField; the two are set separately and can
        ''' disagree.
        ''' </summary>
        Private siteCtidField As Integer
        
        Private siteCtField As String
        
        Private siteModulationField As String
        
        Private siteNotesField As String
        
        ''' <summary>
        ''' lat, lon and range are Decimal, so coordinates keep their exact decimal digits. Each
        ''' defaults to 0, which is indistinguishable from a real zero coordinate.
        ''' </summary>
        Private latField As Decimal
        
        Private lonField As Decimal
        
        Private rangeField As Decimal
        
        ''' <summary>
        ''' splinter and rebanded are Integers rather than Booleans, so any Integer value is
        ''' accepted, not just 0 and 1.
        ''' </summary>
        Private splinterField As Integer
        
        Private rebandedField As Integer
        
        ''' <summary>
        ''' Array fields start as Nothing, not empty. Code that loops over siteLicenses must check
        ''' for Nothing first or it throws NullReferenceException.
        ''' </summary>
        Private siteLicensesField() As TrsSiteLicense
        
        ''' <summary>
        ''' The setter stores the array reference without copying it, so later changes to the
        ''' caller's array show through siteFreqs, and the reverse.
        ''' </summary>
        Private siteFreqsField() As TrsSiteFreq
        
        ''' <summary>
        ''' Uses the same trsBandplanDef type as Trs.bandplan; a site and its system each hold their
        ''' own array, and nothing here merges or compares them.
        ''' </summary>
        Private bandplanField() As trsBandplanDef
        
        '''<remarks/>
        Public Property siteId() As Integer
            Get
                Return Me.siteIdField
            End Get
            Set
                Me.siteIdField = Value
            End Set
        End Property
        
        '''<remarks/>
        Public Property sid() As Integer
            Get
                Return Me.sidField
            End Get
            Set
                Me.sidField = Value
            End Set
        End Property
        
        '''<remarks/>
        Public Property siteNumber() As Integer
            Get
                Return Me.siteNumberField
            End Get
            Set
                Me.siteNumberField = Value
            End Set
        End Property
        
        '''<remarks/>
        Public Property siteDescr() As String
            Get
                Return Me.siteDescrField
            End Get
            Set
                Me.siteDescrField = Value
            End Set
        End Property
        
        '''<remarks/>
        Public Property zoneNumber() As Integer
            Get
                Return Me.zoneNumberField
            End Get
            Set
                Me.zoneNumberField = Value
            End Set
        End Property
        
        '''<remarks/>
        Public Property zoneDescr() As String
            Get
                Return Me.zoneDescrField
            End Get
            Set
                Me.zoneDescrField = Value
            End Set
        End Property
        
        '''<remarks/>
        Public Property rfss() As Integer
            Get
                Return Me.rfssField
            End Get
            Set
                Me.rfssField = Value
            End Set
        End Property
        
        '''<remarks/>
        Public Property nac() As String
            Get
                Return Me.nacField
            End Get
            Set
                Me.nacField = Value
            End Set
        End Property
        
        '''<remarks/>
        Public Property siteNeighbors() As String
            Get
                Return Me.siteNeighborsField
            End Get
            Set
                Me.siteNeighborsField = Value
            End Set
        End Property
        
        '''<remarks/>
        Public Property siteLocation() As String
            Get
                Return Me.siteLocationField
            End Get
            Set
                Me.siteLocationField = Value
            End Set
        End Property
        
        '''<remarks/>
        Public Property siteCtid() As Integer
            Get
                Return Me.siteCtidField
            End Get
            Set
                Me.siteCtidField = Value
            End Set
        End Property
        
        '''<remarks/>
        Public Property siteCt() As String
            Get
                Return Me.siteCtField
            End Get
            Set
                Me.siteCtField = Value
            End Set
        End Property
        
        '''<remarks/>
        Public Property siteModulation() As String
            Get
                Return Me.siteModulationField
            End Get
            Set
                Me.siteModulationField = Value
            End Set
        End Property
        
        '''<remarks/>
        Public Property siteNotes() As String
            Get
                Return Me.siteNotesField
            End Get
            Set
                Me.siteNotesField = Value
            End Set
        End Property
        
        '''<remarks/>
        Public Property lat() As Decimal
            Get
                Return Me.latField
            End Get
            Set
                Me.latField = Value
            End Set
        End Property
        
        '''<remarks/>
        Public Property lon() As Decimal
            Get
                Return Me.lonField
            End Get
            Set
                Me.lonField = Value
            End Set
        End Property
        
        '''<remarks/>
        Public Property range() As Decimal
            Get
                Return Me.rangeField
            End Get
            Set
                Me.rangeField = Value
            End Set
        End Property
        
        '''<remarks/>
        Public Property splinter() As Integer
            Get
                Return Me.splinterField
            End Get
            Set
                Me.splinterField = Value
            End Set
        End Property
        
        '''<remarks/>
        Public Property rebanded() As Integer
            Get
                Return Me.rebandedField
            End Get
            Set
                Me.rebandedField = Value
            End Set
        End Property
        
        '''<remarks/>
        Public Property siteLicenses() As TrsSiteLicense()
            Get
                ' Returns the live array, not a copy, so callers that modify its elements change
                ' this TrsSite's data.
                Return Me.siteLicensesField
            End Get
            Set
                Me.siteLicensesField = Value
            End Set
        End Property
        
        '''<remarks/>
        Public Property siteFreqs() As TrsSiteFreq()
            Get
                Return Me.siteFreqsField
            End Get
            Set
                Me.siteFreqsField = Value
            End Set
        End Property
        
        '''<remarks/>
        Public Property bandplan() As trsBandplanDef()
            Get
                Return Me.bandplanField
            End Get
            Set
                Me.bandplanField = Value
            End Set
        End Property
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.0.30319.18408"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.SoapTypeAttribute([Namespace]:="http://api.radioreference.com/soap2")>  _
    Partial Public Class trsBandplanDef
        
        ''' <summary>
        ''' base, spacing and offset are all strings, so this class does no numeric arithmetic; any
        ''' conversion to numbers is left to the code that reads them.
        ''' </summary>
        Private baseField As String
        
        Private spacingField As String
        
        Private offsetField As String
        
        '''<remarks/>
        Public Property base() As String
            Get
                Return Me.baseField
            End Get
            Set
                Me.baseField = Value
            End Set
        End Property
        
        '''<remarks/>
        Public Property spacing() As String
            Get
                Return Me.spacingField
            End Get
            Set
                Me.spacingField = Value
            End Set
        End Property
        
        '''<remarks/>
        Public Property offset() As String
            Get
                Return Me.offsetField
            End Get
            Set
                Me.offsetField = Value
            End Set
        End Property
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.0.30319.18408"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.SoapTypeAttribute([Namespace]:="http://api.radioreference.com/soap2")>  _
    Partial Public Class TrsFleetmap
        
        ''' <summary>
        ''' Eight independent string slots b0 through b7, each Nothing until set. No slot is derived
        ''' from another and none is validated.
        ''' </summary>
        Private b0Field As String
        
        Private b1Field As String
        
        Private b2Field As String
        
        Private b3Field As String
        
        Private b4Field As String
        
        Private b5Field As String
        
        Private b6Field As String
        
        Private b7Field As String
        
        '''<remarks/>
        Public Property b0() As String
            Get
                ' Plain read of the first slot; the other seven getters work the same way on their
                ' own fields.
                Return Me.b0Field
            End Get
            Set
                Me.b0Field = Value
            End Set
        End Property
        
        '''<remarks/>
        Public Property b1() As String
            Get
                Return Me.b1Field
            End Get
            Set
                Me.b1Field = Value
            End Set
        End Property
        
        '''<remarks/>
        Public Property b2() As String
            Get
                Return Me.b2Field
            End Get
            Set
                Me.b2Field = Value
            End Set
        End Property
        
        '''<remarks/>
        Public Property b3() As String
            Get
                Return Me.b3Field
            End Get
            Set
                Me.b3Field = Value
            End Set
        End Property
        
        '''<remarks/>
        Public Property b4() As String
            Get
                Return Me.b4Field
            End Get
            Set
                Me.b4Field = Value
            End Set
        End Property
        
        '''<remarks/>
        Public Property b5() As String
            Get
                Return Me.b5Field
            End Get
            Set
                Me.b5Field = Value
            End Set
        End Property
        
        '''<remarks/>
        Public Property b6() As String
            Get
                Return Me.b6Field
            End Get
            Set
                Me.b6Field = Value
            End Set
        End Property
        
        '''<remarks/>
        Public Property b7() As String
            Get
                Return Me.b7Field
            End Get
            Set
                Me.b7Field = Value
            End Set
        End Property
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.0.30319.18408"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.SoapTypeAttribute([Namespace]:="http://api.radioreference.com/soap2")>  _
    Partial Public Class trsSysidDef
        
        ''' <summary>
        ''' sysid, ct and wacn are strings, so values keep their exact text, including leading
        ''' zeros, instead of being parsed as numbers.
        ''' </summary>
        Private sysidField As String
        
        Private ctField As String
        
        Private wacnField As String
        
        '''<remarks/>
        Public Property sysid() As String
            Get
                Return Me.sysidField
            End Get
            Set
                Me.sysidField = Value
            End Set
        End Property
        
        '''<remarks/>
        Public Property ct() As String
            Get
                Return Me.ctField
            End Get
            Set
                Me.ctField = Value
            End Set
        End Property
        
        '''<remarks/>
        Public Property wacn() As String
            Get
                Return Me.wacnField
            End Get
            Set
                Me.wacnField = Value
            End Set
        End Property
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.0.30319.18408"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.SoapTypeAttribute([Namespace]:="http://api.radioreference.com/soap2")>  _
    Partial Public Class stid
        
        ''' <summary>
        ''' stid wraps a single Integer so that Trs.sState can hold a list of them.
        ''' </summary>
        Private stid1Field As Integer
        
        '''<remarks/>
        <System.Xml.Serialization.SoapElementAttribute("stid")>  _
        Public Property stid1() As Integer
            Get
                ' The property is called stid1 in VB, but the SoapElement attribute above it
                ' serializes it as the element stid, so code and wire names differ.
                Return Me.stid1Field
            End Get
            Set
                Me.stid1Field = Value
            End Set
        End Property
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.0.30319.18408"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.SoapTypeAttribute([Namespace]:="http://api.radioreference.com/soap2")>  _
    Partial Public Class ctid
        
        ''' <summary>
        ''' ctid has the same single-Integer shape as stid; Trs.sCounty holds an array of it.
        ''' </summary>
        Private ctid1Field As Integer
        
        '''<remarks/>
        <System.Xml.Serialization.SoapElementAttribute("ctid")>  _
        Public Property ctid1() As Integer
            Get
                ' Serialized as the element ctid because of the attribute, although the VB
                ' property is ctid1.
                Return Me.ctid1Field
            End Get
            Set
                Me.ctid1Field = Value
            End Set
        End Property
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.0.30319.18408"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.SoapTypeAttribute([Namespace]:="http://api.radioreference.com/soap2")>  _
    Partial Public Class Trs
        
        ''' <summary>
        ''' System-level record. Its scalar fields are independent values, and its arrays and
        ''' fleetmap reference the smaller classes declared in this file.
        ''' </summary>
        Private sNameField As String
        
        ''' <summary>
        ''' sType, sFlavor and sVoice are stored as bare Integers. Nothing here looks up trsTypeDef,
        ''' trsFlavorDef or trsVoiceDef entries for them.
        ''' </summary>
        Private sTypeField As Integer
        
        Private sFlavorField As Integer
        
        Private sVoiceField As Integer
        
        ''' <summary>
        ''' sCity and sCountry are single strings, while county and state are arrays of wrapper
        ''' objects, so one Trs can list several counties and states but only one city string.
        ''' </summary>
        Private sCityField As String
        
        ''' <summary>
        ''' Nothing until set, like every array field here; an element of this array can itself be
        ''' Nothing.
        ''' </summary>
        Private sCountyField() As ctid
        
        Private sStateField() As stid
        
        Private sCountryField As String
        
        Private latField As Decimal
        
        Private lonField As Decimal
        
        Private rangeField As Decimal
        
        ''' <summary>
        ''' Date is a value type, so an unset lastUpdated reads as Date.MinValue rather than
        ''' Nothing.
        ''' </summary>
        Private lastUpdatedField As Date
        
        ''' <summary>
        ''' Array of trsSysidDef, so one system can carry several sysid, ct and wacn combinations.
        ''' </summary>
        Private sysidField() As trsSysidDef
        
        Private bandplanField() As trsBandplanDef
        
        ''' <summary>
        ''' A single object rather than an array. It stays Nothing unless set, so reading
        ''' fleetmap.b0 on a Trs without one throws NullReferenceException.
        ''' </summary>
        Private fleetmapField As TrsFleetmap
        
        '''<remarks/>
        Public Property sName() As String
            Get
                Return Me.sNameField
            End Get
            Set
                Me.sNameField = Value
            End Set
        End Property
        
        '''<remarks/>
        Public Property sType() As Integer
            Get
                Return Me.sTypeField
            End Get
            Set
                Me.sTypeField = Value
            End Set
        End Property
        
        '''<remarks/>
        Public Property sFlavor() As Integer
            Get
                Return Me.sFlavorField
            End Get
            Set
                Me.sFlavorField = Value
            End Set
        End Property
        
        '''<remarks/>
        Public Property sVoice() As Integer
            Get
                Return Me.sVoiceField
            End Get
            Set
                Me.sVoiceField = Value
            End Set
        End Property
        
        '''<remarks/>
        Public Property sCity() As String
            Get
                Return Me.sCityField
            End Get
            Set
                Me.sCityField = Value
            End Set
        End Property
        
        '''<remarks/>
        Public Property sCounty() As ctid()
            Get
                ' Returns the stored array reference directly, with no defensive copy.
                Return Me.sCountyField
            End Get
            Set
                Me.sCountyField = Value
            End Set
        End Property
        
        '''<remarks/>
        Public Property sState() As stid()
            Get
                Return Me.sStateField
            End Get
            Set
                Me.sStateField = Value
            End Set
        End Property
        
        '''<remarks/>
        Public Property sCountry() As String
            Get
                Return Me.sCountryField
            End Get
            Set
                Me.sCountryField = Value
            End Set
        End Property
        
        '''<remarks/>
        Public Property lat() As Decimal
            Get
                Return Me.latField
            End Get
            Set
                Me.latField = Value
            End Set
        End Property
        
        '''<remarks/>
        Public Property lon() As Decimal
            Get
                Return Me.lonField
            End Get
            Set
                Me.lonField = Value
            End Set
        End Property
        
        '''<remarks/>
        Public Property range() As Decimal
            Get
                Return Me.rangeField
            End Get
            Set
                Me.rangeField = Value
            End Set
        End Property
        
        '''<remarks/>
        Public Property lastUpdated() As Date
            Get
                Return Me.lastUpdatedField
            End Get
            Set
                Me.lastUpdatedField = Value
            End Set
        End Property
        
        '''<remarks/>
        Public Property sysid() As trsSysidDef()
            Get
                Return Me.sysidField
            End Get
            Set
                Me.sysidField = Value
            End Set
        End Property
        
        '''<remarks/>
        Public Property bandplan() As trsBandplanDef()
            Get
                Return Me.bandplanField
            End Get
            Set
                Me.bandplanField = Value
            End Set
        End Property
        
        '''<remarks/>
        Public Property fleetmap() As TrsFleetmap
            Get
                Return Me.fleetmapField
            End Get
            Set
                Me.fleetmapField = Value
            End Set
        End Property
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.0.30319.18408"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.SoapTypeAttribute([Namespace]:="http://api.radioreference.com/soap2")>  _
    Partial Public Class TalkgroupCat
        
        ''' <summary>
        ''' Category record. tgCid carries the same name as Talkgroup.tgCid, but this file does
        ''' nothing to join talkgroups to categories by that value.
        ''' </summary>
        Private tgCidField As Integer
        
        Private sidField As Integer
        
        Private tgCnameField As String
        
        ''' <summary>
        ''' tgSort and tgSortBy are two separate Integers. No sorting is performed in this class;
        ''' they are only stored.
        ''' </summary>
        Private tgSortField As Integer
        
        Private tgSortByField As Integer
        
        ''' <summary>
        ''' Decimal coordinates and range, exact and zero by default, like those on Trs and TrsSite.
        ''' </summary>
        Private latField As Decimal
        
        Private lonField As Decimal
        
        Private rangeField As Decimal
        
        ''' <summary>
        ''' Defaults to Date.MinValue when never set.
        ''' </summary>
        Private lastUpdatedField As Date
        
        '''<remarks/>
        Public Property tgCid() As Integer
            Get
                Return Me.tgCidField
            End Get
            Set
                Me.tgCidField = Value
            End Set
        End Property
        
        '''<remarks/>
        Public Property sid() As Integer
            Get
                Return Me.sidField
            End Get
            Set
                Me.sidField = Value
            End Set
        End Property
        
        '''<remarks/>
        Public Property tgCname() As String
            Get
                Return Me.tgCnameField
            End Get
            Set
                Me.tgCnameField = Value
            End Set
        End Property
        
        '''<remarks/>
        Public Property tgSort() As Integer
            Get
                Return Me.tgSortField
            End Get
            Set
                Me.tgSortField = Value
            End Set
        End Property
        
        '''<remarks/>
        Public Property tgSortBy() As Integer
            Get
                Return Me.tgSortByField
            End Get
            Set
                Me.tgSortByField = Value
            End Set
        End Property
        
        '''<remarks/>
        Public Property lat() As Decimal
            Get
                Return Me.latField
            End Get
            Set
                Me.latField = Value
            End Set
        End Property
        
        '''<remarks/>
        Public Property lon() As Decimal
            Get
                Return Me.lonField
            End Get
            Set
                Me.lonField = Value
            End Set
        End Property
        
        '''<remarks/>
        Public Property range() As Decimal
            Get
                Return Me.rangeField
            End Get
            Set
                Me.rangeField = Value
            End Set
        End Property
        
        '''<remarks/>
        Public Property lastUpdated() As Date
            Get
                Return Me.lastUpdatedField
            End Get
            Set
                Me.lastUpdatedField = Value
            End Set
        End Property
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.0.30319.18408"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.SoapTypeAttribute([Namespace]:="http://api.radioreference.com/soap2")>  _
    Partial Public Class Talkgroup
        
        ''' <summary>
        ''' tgId and tgDec are two independent Integers; nothing here computes one from the other or
        ''' checks that they agree.
        ''' </summary>
        Private tgIdField As Integer
        
        Private tgDecField As Integer
        
        ''' <summary>
        ''' String, so its text is kept verbatim and never parsed.
        ''' </summary>
        Private tgSubfleetField As String
        
        ''' <summary>
        ''' Boolean with default False, so an unset value reads the same as an explicit False.
        ''' </summary>
        Private tgLtrField As Boolean
        
        Private tgDescrField As String
        
        Private tgAlphaField As String
        
        Private tgModeField As String
        
        ''' <summary>
        ''' Array of tag objects, Nothing until set; it is stored and returned by reference.
        ''' </summary>
        Private tagsField() As tag
        
        ''' <summary>
        ''' tgCid and tgSort share names with TalkgroupCat fields, but each Talkgroup stores its own
        ''' copy of those values.
        ''' </summary>
        Private tgCidField As Integer
        
        Private tgSortField As Integer
        
        ''' <summary>
        ''' Value-type Date defaulting to Date.MinValue.
        ''' </summary>
        Private tgDateField As Date
        
        '''<remarks/>
        Public Property tgId() As Integer
            Get
                Return Me.tgIdField
            End Get
            Set
                Me.tgIdField = Value
            End Set
        End Property
        
        '''<remarks/>
        Public Property tgDec() As Integer
            Get
                Return Me.tgDecField
            End Get
            Set
                Me.tgDecField = Value
            End Set
        End Property
        
        '''<remarks/>
        Public Property tgSubfleet() As String
            Get
                Return Me.tgSubfleetField
            End Get
            Set
                Me.tgSubfleetField = Value
            End Set
        End Property
        
        '''<remarks/>
        Public Property tgLtr() As Boolean
            Get
                Return Me.tgLtrField
            End Get
            Set
                Me.tgLtrField = Value
            End Set
        End Property
        
        '''<remarks/>
        Public Property tgDescr() As String
            Get
                Return Me.tgDescrField
            End Get
            Set
                Me.tgDescrField = Value
            End Set
        End Property
        
        '''<remarks/>
        Public Property tgAlpha() As String
            Get
                Return Me.tgAlphaField
            End Get
            Set
                Me.tgAlphaField = Value
            End Set
        End Property
        
        '''<remarks/>
        Public Property tgMode() As String
            Get
                Return Me.tgModeField
            End Get
            Set
                Me.tgModeField = Value
            End Set
        End Property
        
        '''<remarks/>
        Public Property tags() As tag()
            Get
                Return Me.tagsField
            End Get
            Set
                Me.tagsField = Value
            End Set
        End Property
        
        '''<remarks/>
        Public Property tgCid() As Integer
            Get
                Return Me.tgCidField
            End Get
            Set
                Me.tgCidField = Value
            End Set
        End Property
        
        '''<remarks/>
        Public Property tgSort() As Integer
            Get
                Return Me.tgSortField
            End Get
            Set
                Me.tgSortField = Value
            End Set
        End Property
        
        '''<remarks/>
        Public Property tgDate() As Date
            Get
                Return Me.tgDateField
            End Get
            Set
                Me.tgDateField = Value
            End Set
        End Property
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.18408"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Partial Public Class getTrsTalkgroupsCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        ''' <summary>
        ''' The raw output array given to the constructor. Only element 0 is ever read, as the
        ''' call's return value.
        ''' </summary>
        Private results() As Object
        
        ''' <summary>
        ''' Friend, so only code in the same assembly can create these arguments; other callers only
        ''' receive them.
        ''' </summary>
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            ' The base class keeps exception, cancelled and userState and exposes them as Error,
            ' Cancelled and UserState. RaiseExceptionIfNecessary in Result relies on them.
            MyBase.New(exception, cancelled, userState)
            ' Keeps the array reference without copying it; the constructor does not check that
            ' the array is non-empty.
            Me.results = results
        End Sub
        
        '''<remarks/>
        Public ReadOnly Property Result() As Talkgroup()
            Get
                ' Must run before the cast. If Error is set it throws TargetInvocationException
                ' with Error as the inner exception, and if Cancelled is true it throws
                ' InvalidOperationException. A failed call therefore never reaches the cast.
                Me.RaiseExceptionIfNecessary
                ' Explicit cast of element 0. If that element is Nothing, Result is Nothing; if it
                ' has another type, InvalidCastException is thrown. If results is empty,
                ' IndexOutOfRangeException is thrown, and if it is Nothing,
                ' NullReferenceException.
                Return CType(Me.results(0),Talkgroup())
            End Get
        End Property
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.18408"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Partial Public Class getTrsTalkgroupCatsCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        ''' <summary>
        ''' Same single-slot layout: element 0 is expected to hold a TalkgroupCat array.
        ''' </summary>
        Private results() As Object
        
        ''' <summary>
        ''' Handed exception, cancelled and userState in the same order as the base constructor
        ''' expects.
        ''' </summary>
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        '''<remarks/>
        Public ReadOnly Property Result() As TalkgroupCat()
            Get
                ' Example: if the call failed with a SoapException, Error holds it, and this line
                ' throws TargetInvocationException whose InnerException is that SoapException.
                Me.RaiseExceptionIfNecessary
                ' Casts element 0 to an array of TalkgroupCat; an element of another type raises
                ' InvalidCastException.
                Return CType(Me.results(0),TalkgroupCat())
            End Get
        End Property
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.18408"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Partial Public Class getTrsDetailsCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        ''' <summary>
        ''' Unlike most siblings, this wrapper's Result is a single Trs object, not an array.
        ''' </summary>
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            ' Stores the reference only; the Trs inside is not copied or checked here.
            Me.results = results
        End Sub
        
        '''<remarks/>
        Public ReadOnly Property Result() As Trs
            Get
                ' Reading Result on a cancelled call throws here, even if results was filled.
                Me.RaiseExceptionIfNecessary
                ' A Nothing in element 0 passes through as a Nothing Trs, so callers should check
                ' before using its fields.
                Return CType(Me.results(0),Trs)
            End Get
        End Property
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.18408"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Partial Public Class getTrsBySysidCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        ''' <summary>
        ''' Element 0 is expected to hold an array of TrsListDef.
        ''' </summary>
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        '''<remarks/>
        Public ReadOnly Property Result() As TrsListDef()
            Get
                ' Each read of Result repeats this check; nothing is cached between reads.
                Me.RaiseExceptionIfNecessary
                ' Casts element 0 to an array of TrsListDef; the cast does not copy the array.
                Return CType(Me.results(0),TrsListDef())
            End Get
        End Property
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.18408"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Partial Public Class getTrsSitesCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        ''' <summary>
        ''' Element 0 should be a TrsSite array, whose entries carry their own licence, frequency
        ''' and bandplan arrays.
        ''' </summary>
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        '''<remarks/>
        Public ReadOnly Property Result() As TrsSite()
            Get
                Me.RaiseExceptionIfNecessary
                ' Returns the TrsSite array itself; changes made by the caller affect the object
                ' held here.
                Return CType(Me.results(0),TrsSite())
            End Get
        End Property
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.18408"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Partial Public Class getStatesByListCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        ''' <summary>
        ''' Element 0 is expected to be an array of State.
        ''' </summary>
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        '''<remarks/>
        Public ReadOnly Property Result() As State()
            Get
                Me.RaiseExceptionIfNecessary
                ' Casts element 0 to a State array after the error and cancellation checks have
                ' passed.
                Return CType(Me.results(0),State())
            End Get
        End Property
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.18408"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Partial Public Class getCountiesByListCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        ''' <summary>
        ''' Element 0 is expected to be an array of County.
        ''' </summary>
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        '''<remarks/>
        Public ReadOnly Property Result() As County()
            Get
                Me.RaiseExceptionIfNecessary
                ' Casts element 0 to an array of County; a mismatched type throws
                ' InvalidCastException rather than returning Nothing.
                Return CType(Me.results(0),County())
            End Get
        End Property
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.18408"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Partial Public Class getTagCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        ''' <summary>
        ''' Element 0 is expected to be an array of tag, the same element type as Talkgroup.tags.
        ''' </summary>
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        '''<remarks/>
        Public ReadOnly Property Result() As tag()
            Get
                Me.RaiseExceptionIfNecessary
                ' Casts element 0 to an array of tag after the base-class checks.
                Return CType(Me.results(0),tag())
            End Get
        End Property
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.18408"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Partial Public Class getModeCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        ''' <summary>
        ''' Element 0 should be an array of mode, whose entries expose the renamed mode1 property.
        ''' </summary>
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        '''<remarks/>
        Public ReadOnly Property Result() As mode()
            Get
                Me.RaiseExceptionIfNecessary
                ' Casts element 0 to an array of mode once RaiseExceptionIfNecessary has passed.
                Return CType(Me.results(0),mode())
            End Get
        End Property
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.18408"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Partial Public Class getTrsTypeCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        ''' <summary>
        ''' Element 0 should be an array of trsTypeDef.
        ''' </summary>
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        '''<remarks/>
        Public ReadOnly Property Result() As trsTypeDef()
            Get
                Me.RaiseExceptionIfNecessary
                ' Casts to an array of trsTypeDef; the sType values inside are returned as
                ' received.
                Return CType(Me.results(0),trsTypeDef())
            End Get
        End Property
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.18408"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Partial Public Class getTrsFlavorCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        ''' <summary>
        ''' Element 0 should be an array of trsFlavorDef.
        ''' </summary>
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        '''<remarks/>
        Public ReadOnly Property Result() As trsFlavorDef()
            Get
                Me.RaiseExceptionIfNecessary
                ' Casts to an array of trsFlavorDef after the failure checks above.
                Return CType(Me.results(0),trsFlavorDef())
            End Get
        End Property
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.18408"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Partial Public Class getTrsVoiceCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        ''' <summary>
        ''' Element 0 should be an array of trsVoiceDef.
        ''' </summary>
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        '''<remarks/>
        Public ReadOnly Property Result() As trsVoiceDef()
            Get
                ' Throws instead of returning when the call recorded an error or was cancelled.
                Me.RaiseExceptionIfNecessary
                ' Casts element 0 to an array of trsVoiceDef and returns that same array.
                Return CType(Me.results(0),trsVoiceDef())
            End Get
        End Property
    End Class
    
End Namespace
