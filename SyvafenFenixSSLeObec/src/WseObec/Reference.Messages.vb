' Defines the classes that map request, response and asynchronous-event messages to XML elements
' in one shared XML namespace, along with three completion-argument classes for asynchronous
' calls. Each message class only stores values in private backing fields behind plain get/set
' properties, with no validation, so anything never assigned stays Nothing, 0 or False. The
' request classes pair a payload with a tAutorizace block and two string attributes, Zdroj and
' Cil. The response classes pair a payload with a tOperaceStatus. The ermsAsyn envelope nests a
' polymorphic list of event objects and a list of Zprava entries, and the event-args classes
' return the first result slot only after the base class confirms the call neither failed nor was
' cancelled.
Namespace WseObec

    '''<remarks/>
    <Serializable(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.0.30319.1015"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute(AnonymousType:=true, [Namespace]:="http://nsess.public.cz/erms/v_01_01")>  _
    Partial Friend Class VypraveniZalozeni

        ''' <summary>
        ''' VypraveniZalozeni is one of the event types that ermsAsynUdalosti.Items accepts, under
        ''' the element name VypraveniZalozeni. It wraps a payload object together with its own
        ''' tAutorizace and an integer event id. The payload is a class instance held by reference,
        ''' so one VypraveniZalozeniDokumentZaevidovaniVypraveni assigned to two events is shared,
        ''' and a change made through either event shows in both. DebuggerStepThrough on this class
        ''' and the others means a debugger steps over these accessors instead of into them.
        ''' </summary>
        Private dokumentZaevidovaniVypraveniField As VypraveniZalozeniDokumentZaevidovaniVypraveni

        Private autorizaceField As tAutorizace

        ''' <summary>
        ''' This is an Integer value field, so an event whose id was never assigned reads as 0, not
        ''' Nothing. Code that has to tell "no id" apart from id 0 cannot do it from this field
        ''' alone.
        ''' </summary>
        Private udalostIdField As Integer

        '''<remarks/>
        Friend Property DokumentZaevidovaniVypraveni() As VypraveniZalozeniDokumentZaevidovaniVypraveni
            Get
                ' Returns the stored reference as is. It is Nothing until something assigns it, so
                ' callers that walk into IdDokument or Vypraveni must check for Nothing first.
                Return Me.dokumentZaevidovaniVypraveniField
            End Get
            Set(ByVal value As VypraveniZalozeniDokumentZaevidovaniVypraveni)
                Me.dokumentZaevidovaniVypraveniField = value
            End Set
        End Property

        '''<remarks/>
        Friend Property Autorizace() As tAutorizace
            Get
                Return Me.autorizaceField
            End Get
            Set(ByVal value As tAutorizace)
                Me.autorizaceField = value
            End Set
        End Property

        '''<remarks/>
        <System.Xml.Serialization.XmlAttributeAttribute()>
        Friend Property UdalostId() As Integer
            Get
                ' The XmlAttribute marking maps the id onto the VypraveniZalozeni tag itself
                ' rather than onto a child element. Because the type is Integer, there is no
                ' "absent" state: 0 is a normal value.
                Return Me.udalostIdField
            End Get
            Set(ByVal value As Integer)
                Me.udalostIdField = value
            End Set
        End Property
    End Class

    '''<remarks/>
    <Serializable(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.0.30319.1015"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute(AnonymousType:=true, [Namespace]:="http://nsess.public.cz/erms/v_01_01")>  _
    Partial Friend Class VypraveniZalozeniDokumentZaevidovaniVypraveni

        ''' <summary>
        ''' This payload identifies the document through tIdDokument and carries tDoplnujiciData and
        ''' a complete tVypraveni. VypraveniZruseniDokumentZruseniVypraveni further down keeps the
        ''' first two fields with the same types but replaces tVypraveni with a wrapper that holds
        ''' only a tIdentifikator. The two payloads are separate classes with no common base, so
        ''' neither can be assigned where the other is expected.
        ''' </summary>
        Private idDokumentField As tIdDokument

        Private doplnujiciDataField As tDoplnujiciData

        Private vypraveniField As tVypraveni

        '''<remarks/>
        Friend Property IdDokument() As tIdDokument
            Get
                Return Me.idDokumentField
            End Get
            Set(ByVal value As tIdDokument)
                Me.idDokumentField = value
            End Set
        End Property

        '''<remarks/>
        Friend Property DoplnujiciData() As tDoplnujiciData
            Get
                Return Me.doplnujiciDataField
            End Get
            Set(ByVal value As tDoplnujiciData)
                Me.doplnujiciDataField = value
            End Set
        End Property

        '''<remarks/>
        Friend Property Vypraveni() As tVypraveni
            Get
                ' Returns the full tVypraveni object, not a copy. Changes made through the
                ' returned reference alter this payload.
                Return Me.vypraveniField
            End Get
            Set(ByVal value As tVypraveni)
                Me.vypraveniField = value
            End Set
        End Property
    End Class

    '''<remarks/>
    <Serializable(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.0.30319.1015"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute(AnonymousType:=true, [Namespace]:="http://nsess.public.cz/erms/v_01_01")>  _
    Partial Friend Class VypraveniZruseni

        ''' <summary>
        ''' VypraveniZruseni has the same outer shape as VypraveniZalozeni: a payload, a tAutorizace
        ''' and an UdalostId attribute. Only the payload type differs. Inside ermsAsynUdalosti.Items
        ''' the two are told apart purely by runtime type, so putting an instance of this class in
        ''' Items selects the element name VypraveniZruseni.
        ''' </summary>
        Private dokumentZruseniVypraveniField As VypraveniZruseniDokumentZruseniVypraveni

        Private autorizaceField As tAutorizace

        ''' <summary>
        ''' Same Integer attribute as on VypraveniZalozeni. An unassigned value reads as 0.
        ''' </summary>
        Private udalostIdField As Integer

        '''<remarks/>
        Friend Property DokumentZruseniVypraveni() As VypraveniZruseniDokumentZruseniVypraveni
            Get
                Return Me.dokumentZruseniVypraveniField
            End Get
            Set(ByVal value As VypraveniZruseniDokumentZruseniVypraveni)
                Me.dokumentZruseniVypraveniField = value
            End Set
        End Property

        '''<remarks/>
        Friend Property Autorizace() As tAutorizace
            Get
                Return Me.autorizaceField
            End Get
            Set(ByVal value As tAutorizace)
                Me.autorizaceField = value
            End Set
        End Property

        '''<remarks/>
        <System.Xml.Serialization.XmlAttributeAttribute()>
        Friend Property UdalostId() As Integer
            Get
                Return Me.udalostIdField
            End Get
            Set(ByVal value As Integer)
                Me.udalostIdField = value
            End Set
        End Property
    End Class

    '''<remarks/>
    <Serializable(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.0.30319.1015"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute(AnonymousType:=true, [Namespace]:="http://nsess.public.cz/erms/v_01_01")>  _
    Partial Friend Class VypraveniZruseniDokumentZruseniVypraveni

        ''' <summary>
        ''' This field has the same type as the matching field in
        ''' VypraveniZalozeniDokumentZaevidovaniVypraveni. A tIdDokument taken from one payload can
        ''' therefore be assigned directly to the other.
        ''' </summary>
        Private idDokumentField As tIdDokument

        Private doplnujiciDataField As tDoplnujiciData

        ''' <summary>
        ''' The type is the narrow nested wrapper defined below, not tVypraveni. This payload
        ''' therefore carries only a tIdentifikator for the dispatch, while the creation payload
        ''' carries a complete tVypraveni object.
        ''' </summary>
        Private vypraveniField As VypraveniZruseniDokumentZruseniVypraveniVypraveni

        '''<remarks/>
        Friend Property IdDokument() As tIdDokument
            Get
                Return Me.idDokumentField
            End Get
            Set(ByVal value As tIdDokument)
                Me.idDokumentField = value
            End Set
        End Property

        '''<remarks/>
        Friend Property DoplnujiciData() As tDoplnujiciData
            Get
                Return Me.doplnujiciDataField
            End Get
            Set(ByVal value As tDoplnujiciData)
                Me.doplnujiciDataField = value
            End Set
        End Property

        '''<remarks/>
        Friend Property Vypraveni() As VypraveniZruseniDokumentZruseniVypraveniVypraveni
            Get
                Return Me.vypraveniField
            End Get
            Set(ByVal value As VypraveniZruseniDokumentZruseniVypraveniVypraveni)
                Me.vypraveniField = value
            End Set
        End Property
    End Class

    '''<remarks/>
    <Serializable(),
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.0.30319.1015"),
     System.Diagnostics.DebuggerStepThroughAttribute(),
     System.ComponentModel.DesignerCategoryAttribute("code"),
     System.Xml.Serialization.XmlTypeAttribute(AnonymousType:=true, [Namespace]:="http://nsess.public.cz/erms/v_01_01")>
    Partial Friend Class VypraveniZruseniDokumentZruseniVypraveniVypraveni

        ''' <summary>
        ''' This wrapper has a single tIdentifikator field. It exists so the Vypraveni child of this
        ''' payload can have its own anonymous element shape instead of reusing tVypraveni. If the
        ''' field is left Nothing, the Vypraveni child has no identifier at all.
        ''' </summary>
        Private identifikatorField As tIdentifikator

        '''<remarks/>
        Friend Property Identifikator() As tIdentifikator
            Get
                Return Me.identifikatorField
            End Get
            Set(ByVal value As tIdentifikator)
                Me.identifikatorField = value
            End Set
        End Property
    End Class

    '''<remarks/>
    <Serializable(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.0.30319.1015"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute(AnonymousType:=true, [Namespace]:="http://nsess.public.cz/erms/v_01_01")>  _
    Partial Friend Class SpisZalozeniResponse

        ''' <summary>
        ''' SpisZalozeniCompletedEventArgs.Result casts results(0) to this class. Whatever the
        ''' asynchronous call stores in that slot must therefore be an instance of
        ''' SpisZalozeniResponse, or the cast throws InvalidCastException. The payload is a
        ''' tProfilSpisu, and tOperaceStatus reports the outcome.
        ''' </summary>
        Private profilSpisuField As tProfilSpisu

        Private operaceStatusField As tOperaceStatus

        '''<remarks/>
        Friend Property ProfilSpisu() As tProfilSpisu
            Get
                ' Returns the stored reference. It is Nothing if the reply carried no profile.
                ' Check OperaceStatus before relying on the profile.
                Return Me.profilSpisuField
            End Get
            Set(ByVal value As tProfilSpisu)
                Me.profilSpisuField = value
            End Set
        End Property

        '''<remarks/>
        Friend Property OperaceStatus() As tOperaceStatus
            Get
                Return Me.operaceStatusField
            End Get
            Set(ByVal value As tOperaceStatus)
                Me.operaceStatusField = value
            End Set
        End Property
    End Class

    '''<remarks/>
    <Serializable(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.0.30319.1015"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute(AnonymousType:=true, [Namespace]:="http://nsess.public.cz/erms/v_01_01")>  _
    Partial Friend Class DokumentZalozeniRequest

        ''' <summary>
        ''' This request carries preceding events as tUdalostiSyn, the tProfilDokumentu being
        ''' submitted, and the shared tAutorizace block, Zdroj and Cil. Its reply type,
        ''' DokumentZalozeniResponse, is what DokumentZalozeniCompletedEventArgs.Result casts
        ''' results(0) to.
        ''' </summary>
        Private udalostiPredchazejiciField As tUdalostiSyn

        Private profilDokumentuField As tProfilDokumentu

        Private autorizaceField As tAutorizace

        ''' <summary>
        ''' Zdroj and Cil are free strings with no format or emptiness check here. Any value a
        ''' caller assigns, including Nothing or an empty string, is stored unchanged.
        ''' </summary>
        Private zdrojField As String

        Private cilField As String

        '''<remarks/>
        Friend Property UdalostiPredchazejici() As tUdalostiSyn
            Get
                Return Me.udalostiPredchazejiciField
            End Get
            Set(ByVal value As tUdalostiSyn)
                Me.udalostiPredchazejiciField = value
            End Set
        End Property

        '''<remarks/>
        Friend Property ProfilDokumentu() As tProfilDokumentu
            Get
                Return Me.profilDokumentuField
            End Get
            Set(ByVal value As tProfilDokumentu)
                Me.profilDokumentuField = value
            End Set
        End Property

        '''<remarks/>
        Friend Property Autorizace() As tAutorizace
            Get
                Return Me.autorizaceField
            End Get
            Set(ByVal value As tAutorizace)
                Me.autorizaceField = value
            End Set
        End Property

        '''<remarks/>
        <System.Xml.Serialization.XmlAttributeAttribute()>
        Friend Property Zdroj() As String
            Get
                ' The XmlAttribute marking maps Zdroj onto the request tag itself. This is the
                ' same mapping used for Cil and on every other class in this namespace that has
                ' these two properties.
                Return Me.zdrojField
            End Get
            Set(ByVal value As String)
                Me.zdrojField = value
            End Set
        End Property

        '''<remarks/>
        <System.Xml.Serialization.XmlAttributeAttribute()>
        Friend Property Cil() As String
            Get
                Return Me.cilField
            End Get
            Set(ByVal value As String)
                Me.cilField = value
            End Set
        End Property
    End Class

    '''<remarks/>
    <Serializable(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.0.30319.1015"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute(AnonymousType:=true, [Namespace]:="http://nsess.public.cz/erms/v_01_01")>  _
    Partial Friend Class DokumentZalozeniResponse

        ''' <summary>
        ''' DokumentZalozeniResponse has exactly the same two members as
        ''' DokumentPostoupeniZadostResponse, a tProfilDokumentu and a tOperaceStatus. The two are
        ''' still distinct classes, so a value of one type cannot be assigned to the other. They are
        ''' kept apart only by their element identity.
        ''' </summary>
        Private profilDokumentuField As tProfilDokumentu

        Private operaceStatusField As tOperaceStatus

        '''<remarks/>
        Friend Property ProfilDokumentu() As tProfilDokumentu
            Get
                Return Me.profilDokumentuField
            End Get
            Set(ByVal value As tProfilDokumentu)
                Me.profilDokumentuField = value
            End Set
        End Property

        '''<remarks/>
        Friend Property OperaceStatus() As tOperaceStatus
            Get
                Return Me.operaceStatusField
            End Get
            Set(ByVal value As tOperaceStatus)
                Me.operaceStatusField = value
            End Set
        End Property
    End Class

    '''<remarks/>
    <Serializable(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.0.30319.1015"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute(AnonymousType:=true, [Namespace]:="http://nsess.public.cz/erms/v_01_01")>  _
    Partial Friend Class DokumentPostoupeniZadostResponse

        ''' <summary>
        ''' DokumentPostoupeniZadostCompletedEventArgs casts results(0) to this class. Note that the
        ''' event-args class exposes it through a property named DokumentPostoupeniZadostResponse,
        ''' not through a property named Result.
        ''' </summary>
        Private profilDokumentuField As tProfilDokumentu

        Private operaceStatusField As tOperaceStatus

        '''<remarks/>
        Friend Property ProfilDokumentu() As tProfilDokumentu
            Get
                Return Me.profilDokumentuField
            End Get
            Set(ByVal value As tProfilDokumentu)
                Me.profilDokumentuField = value
            End Set
        End Property

        '''<remarks/>
        Friend Property OperaceStatus() As tOperaceStatus
            Get
                Return Me.operaceStatusField
            End Get
            Set(ByVal value As tOperaceStatus)
                Me.operaceStatusField = value
            End Set
        End Property
    End Class

    '''<remarks/>
    <Serializable(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.0.30319.1015"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute(AnonymousType:=true, [Namespace]:="http://nsess.public.cz/erms/v_01_01")>  _
    Partial Friend Class ProfilDokumentuZadostRequest

        ''' <summary>
        ''' This request has the same shape as ProfilSpisuZadostRequest below. The only difference
        ''' is the key: this one takes a tIdDokument, while the other takes a tIdSpisu.
        ''' Authorization and the Zdroj and Cil attributes are identical.
        ''' </summary>
        Private idDokumentField As tIdDokument

        Private autorizaceField As tAutorizace

        Private zdrojField As String

        Private cilField As String

        '''<remarks/>
        Friend Property IdDokument() As tIdDokument
            Get
                ' Returns the stored document key reference. It is Nothing until assigned, and no
                ' check here stops a request from being built without it.
                Return Me.idDokumentField
            End Get
            Set(ByVal value As tIdDokument)
                Me.idDokumentField = value
            End Set
        End Property

        '''<remarks/>
        Friend Property Autorizace() As tAutorizace
            Get
                Return Me.autorizaceField
            End Get
            Set(ByVal value As tAutorizace)
                Me.autorizaceField = value
            End Set
        End Property

        '''<remarks/>
        <System.Xml.Serialization.XmlAttributeAttribute()>
        Friend Property Zdroj() As String
            Get
                Return Me.zdrojField
            End Get
            Set(ByVal value As String)
                Me.zdrojField = value
            End Set
        End Property

        '''<remarks/>
        <System.Xml.Serialization.XmlAttributeAttribute()>
        Friend Property Cil() As String
            Get
                Return Me.cilField
            End Get
            Set(ByVal value As String)
                Me.cilField = value
            End Set
        End Property
    End Class

    '''<remarks/>
    <Serializable(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.0.30319.1015"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute(AnonymousType:=true, [Namespace]:="http://nsess.public.cz/erms/v_01_01")>  _
    Partial Friend Class ProfilSpisuZadostRequest

        ''' <summary>
        ''' This request keys the lookup by tIdSpisu. Apart from that key it matches
        ''' ProfilDokumentuZadostRequest field for field.
        ''' </summary>
        Private idSpisuField As tIdSpisu

        Private autorizaceField As tAutorizace

        Private zdrojField As String

        Private cilField As String

        '''<remarks/>
        Friend Property IdSpisu() As tIdSpisu
            Get
                Return Me.idSpisuField
            End Get
            Set(ByVal value As tIdSpisu)
                Me.idSpisuField = value
            End Set
        End Property

        '''<remarks/>
        Friend Property Autorizace() As tAutorizace
            Get
                Return Me.autorizaceField
            End Get
            Set(ByVal value As tAutorizace)
                Me.autorizaceField = value
            End Set
        End Property

        '''<remarks/>
        <System.Xml.Serialization.XmlAttributeAttribute()>
        Friend Property Zdroj() As String
            Get
                Return Me.zdrojField
            End Get
            Set(ByVal value As String)
                Me.zdrojField = value
            End Set
        End Property

        '''<remarks/>
        <System.Xml.Serialization.XmlAttributeAttribute()>
        Friend Property Cil() As String
            Get
                Return Me.cilField
            End Get
            Set(ByVal value As String)
                Me.cilField = value
            End Set
        End Property
    End Class

    '''<remarks/>
    <Serializable(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.0.30319.1015"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute(AnonymousType:=true, [Namespace]:="http://nsess.public.cz/erms/v_01_01")>  _
    Partial Friend Class SouborZadostRequest

        ''' <summary>
        ''' The request names a file by tFileId. The reply, SouborZadostResponse, returns the file
        ''' in SouborZadostResponseSoubor, which inherits tFile. The request and the reply therefore
        ''' use different types for the same file: an id going out and a tFile-derived object coming
        ''' back.
        ''' </summary>
        Private souborField As tFileId

        Private autorizaceField As tAutorizace

        Private zdrojField As String

        Private cilField As String

        '''<remarks/>
        Friend Property Soubor() As tFileId
            Get
                Return Me.souborField
            End Get
            Set(ByVal value As tFileId)
                Me.souborField = value
            End Set
        End Property

        '''<remarks/>
        Friend Property Autorizace() As tAutorizace
            Get
                Return Me.autorizaceField
            End Get
            Set(ByVal value As tAutorizace)
                Me.autorizaceField = value
            End Set
        End Property

        '''<remarks/>
        <System.Xml.Serialization.XmlAttributeAttribute()>
        Friend Property Zdroj() As String
            Get
                Return Me.zdrojField
            End Get
            Set(ByVal value As String)
                Me.zdrojField = value
            End Set
        End Property

        '''<remarks/>
        <System.Xml.Serialization.XmlAttributeAttribute()>
        Friend Property Cil() As String
            Get
                Return Me.cilField
            End Get
            Set(ByVal value As String)
                Me.cilField = value
            End Set
        End Property
    End Class

    '''<remarks/>
    <Serializable(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.0.30319.1015"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute(AnonymousType:=true, [Namespace]:="http://nsess.public.cz/erms/v_01_01")>  _
    Partial Friend Class SouborZadostResponse

        ''' <summary>
        ''' SouborZadostResponseSoubor adds no members of its own. It only inherits tFile, so a
        ''' SouborZadostResponseSoubor can be used anywhere a tFile is expected. The reverse needs a
        ''' cast, which fails for a plain tFile.
        ''' </summary>
        Private souborField As SouborZadostResponseSoubor

        Private operaceStatusField As tOperaceStatus

        '''<remarks/>
        Friend Property Soubor() As SouborZadostResponseSoubor
            Get
                ' Returns the tFile-derived object. It is Nothing when the reply carried no file,
                ' for example alongside a failing OperaceStatus.
                Return Me.souborField
            End Get
            Set(ByVal value As SouborZadostResponseSoubor)
                Me.souborField = value
            End Set
        End Property

        '''<remarks/>
        Friend Property OperaceStatus() As tOperaceStatus
            Get
                Return Me.operaceStatusField
            End Get
            Set(ByVal value As tOperaceStatus)
                Me.operaceStatusField = value
            End Set
        End Property
    End Class

    '''<remarks/>
    <Serializable(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.0.30319.1015"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute(AnonymousType:=true, [Namespace]:="http://nsess.public.cz/erms/v_01_01")>  _
    Partial Friend Class SouborZadostResponseSoubor
        Inherits tFile
    End Class

    '''<remarks/>
    <Serializable(),
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.0.30319.1015"),
     System.Diagnostics.DebuggerStepThroughAttribute(),
     System.ComponentModel.DesignerCategoryAttribute("code"),
     System.Xml.Serialization.XmlTypeAttribute(AnonymousType:=true, [Namespace]:="http://nsess.public.cz/erms/v_01_01")>
    Partial Friend Class WsTestRequest

        ''' <summary>
        ''' WsTestRequest carries a WsTestId string along with the usual authorization and Zdroj and
        ''' Cil attributes. WsTestResponse has a WsTestId of the same type, so a caller can compare
        ''' the two strings. Nothing here generates or checks the id.
        ''' </summary>
        Private wsTestIdField As String

        Private autorizaceField As tAutorizace

        Private zdrojField As String

        Private cilField As String

        '''<remarks/>
        Friend Property WsTestId() As String
            Get
                Return Me.wsTestIdField
            End Get
            Set(ByVal value As String)
                Me.wsTestIdField = value
            End Set
        End Property

        '''<remarks/>
        Friend Property Autorizace() As tAutorizace
            Get
                Return Me.autorizaceField
            End Get
            Set(ByVal value As tAutorizace)
                Me.autorizaceField = value
            End Set
        End Property

        '''<remarks/>
        <System.Xml.Serialization.XmlAttributeAttribute()>
        Friend Property Zdroj() As String
            Get
                Return Me.zdrojField
            End Get
            Set(ByVal value As String)
                Me.zdrojField = value
            End Set
        End Property

        '''<remarks/>
        <System.Xml.Serialization.XmlAttributeAttribute()>
        Friend Property Cil() As String
            Get
                Return Me.cilField
            End Get
            Set(ByVal value As String)
                Me.cilField = value
            End Set
        End Property
    End Class

    '''<remarks/>
    <Serializable(),
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.0.30319.1015"),
     System.Diagnostics.DebuggerStepThroughAttribute(),
     System.ComponentModel.DesignerCategoryAttribute("code"),
     System.Xml.Serialization.XmlTypeAttribute(AnonymousType:=true, [Namespace]:="http://nsess.public.cz/erms/v_01_01")>
    Partial Friend Class WsTestResponse

        ''' <summary>
        ''' WsTestResponse returns the test id together with the last received batch and the last
        ''' sent batch, each as its own nested type holding a number and a state, plus a
        ''' tOperaceStatus. Either batch field can be Nothing when the reply omits it.
        ''' </summary>
        Private wsTestIdField As String

        Private posledniPrijataDavkaField As WsTestResponsePosledniPrijataDavka

        Private posledniOdeslanaDavkaField As WsTestResponsePosledniOdeslanaDavka

        Private operaceStatusField As tOperaceStatus

        '''<remarks/>
        Friend Property WsTestId() As String
            Get
                Return Me.wsTestIdField
            End Get
            Set(ByVal value As String)
                Me.wsTestIdField = value
            End Set
        End Property

        '''<remarks/>
        Friend Property PosledniPrijataDavka() As WsTestResponsePosledniPrijataDavka
            Get
                ' Returns Nothing when no received-batch data was supplied. Check for Nothing
                ' before reading Cislo or Stav.
                Return Me.posledniPrijataDavkaField
            End Get
            Set(ByVal value As WsTestResponsePosledniPrijataDavka)
                Me.posledniPrijataDavkaField = value
            End Set
        End Property

        '''<remarks/>
        Friend Property PosledniOdeslanaDavka() As WsTestResponsePosledniOdeslanaDavka
            Get
                Return Me.posledniOdeslanaDavkaField
            End Get
            Set(ByVal value As WsTestResponsePosledniOdeslanaDavka)
                Me.posledniOdeslanaDavkaField = value
            End Set
        End Property

        '''<remarks/>
        Friend Property OperaceStatus() As tOperaceStatus
            Get
                Return Me.operaceStatusField
            End Get
            Set(ByVal value As tOperaceStatus)
                Me.operaceStatusField = value
            End Set
        End Property
    End Class

    '''<remarks/>
    <Serializable(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.0.30319.1015"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute(AnonymousType:=true, [Namespace]:="http://nsess.public.cz/erms/v_01_01")>  _
    Partial Friend Class WsTestResponsePosledniPrijataDavka

        ''' <summary>
        ''' Cislo is a ULong, so it cannot be negative and ranges from 0 to 18446744073709551615.
        ''' Because 0 is both the default and a legal value, an unassigned batch number cannot be
        ''' distinguished from batch 0.
        ''' </summary>
        Private cisloField As ULong

        ''' <summary>
        ''' The state uses its own type, WsTestResponsePosledniPrijataDavkaStav, which is distinct
        ''' from the state type of the sent batch. A state value read from one batch class cannot be
        ''' assigned directly to the other.
        ''' </summary>
        Private stavField As WsTestResponsePosledniPrijataDavkaStav

        '''<remarks/>
        Friend Property Cislo() As ULong
            Get
                Return Me.cisloField
            End Get
            Set(ByVal value As ULong)
                Me.cisloField = value
            End Set
        End Property

        '''<remarks/>
        Friend Property Stav() As WsTestResponsePosledniPrijataDavkaStav
            Get
                Return Me.stavField
            End Get
            Set(ByVal value As WsTestResponsePosledniPrijataDavkaStav)
                Me.stavField = value
            End Set
        End Property
    End Class

    '''<remarks/>
    <Serializable(),
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.0.30319.1015"),
     System.Diagnostics.DebuggerStepThroughAttribute(),
     System.ComponentModel.DesignerCategoryAttribute("code"),
     System.Xml.Serialization.XmlTypeAttribute(AnonymousType:=true, [Namespace]:="http://nsess.public.cz/erms/v_01_01")>
    Partial Friend Class WsTestResponsePosledniOdeslanaDavka

        ''' <summary>
        ''' This class has the same two members as WsTestResponsePosledniPrijataDavka, but it is a
        ''' separate class with no shared base. Copying between the two means assigning Cislo and
        ''' converting Stav field by field.
        ''' </summary>
        Private cisloField As ULong

        Private stavField As WsTestResponsePosledniOdeslanaDavkaStav

        '''<remarks/>
        Friend Property Cislo() As ULong
            Get
                Return Me.cisloField
            End Get
            Set(ByVal value As ULong)
                Me.cisloField = value
            End Set
        End Property

        '''<remarks/>
        Friend Property Stav() As WsTestResponsePosledniOdeslanaDavkaStav
            Get
                Return Me.stavField
            End Get
            Set(ByVal value As WsTestResponsePosledniOdeslanaDavkaStav)
                Me.stavField = value
            End Set
        End Property
    End Class

    '''<remarks/>
    <Serializable(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.0.30319.1015"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute(AnonymousType:=true, [Namespace]:="http://nsess.public.cz/erms/v_01_01")>  _
    Partial Friend Class ermsAsyn

        ''' <summary>
        ''' ermsAsyn is the envelope for asynchronous traffic. Udalosti holds the polymorphic event
        ''' list and Zpravy holds the message list. Poradi, Zdroj, Cil and DatumVzniku are mapped as
        ''' attributes of the envelope tag. DatumVzniku relies on its companion Boolean,
        ''' DatumVznikuSpecified, to say whether a value is present.
        ''' </summary>
        Private udalostiField As ermsAsynUdalosti

        Private zpravyField As ermsAsynZpravy

        ''' <summary>
        ''' Poradi is an Integer attribute with no range check. Negative values and 0, the default,
        ''' are stored as given.
        ''' </summary>
        Private poradiField As Integer

        Private zdrojField As String

        Private cilField As String

        ''' <summary>
        ''' DatumVzniku is a Date value type, so it can never be Nothing. Its presence is tracked
        ''' separately by the field below.
        ''' </summary>
        Private datumVznikuField As Date

        ''' <summary>
        ''' This field follows the XmlSerializer "Specified" convention. The DatumVzniku attribute
        ''' is written only while this flag is True, and it is set when the attribute is read.
        ''' Setting DatumVzniku without also setting DatumVznikuSpecified to True leaves the date
        ''' out.
        ''' </summary>
        Private datumVznikuFieldSpecified As Boolean

        '''<remarks/>
        Friend Property Udalosti() As ermsAsynUdalosti
            Get
                Return Me.udalostiField
            End Get
            Set(ByVal value As ermsAsynUdalosti)
                Me.udalostiField = value
            End Set
        End Property

        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)>
        Friend Property Zpravy() As ermsAsynZpravy
            Get
                ' IsNullable:=true changes how Nothing is handled: a Nothing Zpravy is written as
                ' an empty Zpravy element marked xsi:nil="true" instead of being left out, and
                ' such an element reads back as Nothing.
                Return Me.zpravyField
            End Get
            Set(ByVal value As ermsAsynZpravy)
                Me.zpravyField = value
            End Set
        End Property

        '''<remarks/>
        <System.Xml.Serialization.XmlAttributeAttribute()>
        Friend Property Poradi() As Integer
            Get
                Return Me.poradiField
            End Get
            Set(ByVal value As Integer)
                Me.poradiField = value
            End Set
        End Property

        '''<remarks/>
        <System.Xml.Serialization.XmlAttributeAttribute()>
        Friend Property Zdroj() As String
            Get
                Return Me.zdrojField
            End Get
            Set(ByVal value As String)
                Me.zdrojField = value
            End Set
        End Property

        '''<remarks/>
        <System.Xml.Serialization.XmlAttributeAttribute()>
        Friend Property Cil() As String
            Get
                Return Me.cilField
            End Get
            Set(ByVal value As String)
                Me.cilField = value
            End Set
        End Property

        '''<remarks/>
        <System.Xml.Serialization.XmlAttributeAttribute()>
        Friend Property DatumVzniku() As Date
            Get
                Return Me.datumVznikuField
            End Get
            Set(ByVal value As Date)
                Me.datumVznikuField = value
            End Set
        End Property

        '''<remarks/>
        <System.Xml.Serialization.XmlIgnoreAttribute()>
        Friend Property DatumVznikuSpecified() As Boolean
            Get
                ' The XmlIgnore marking keeps this flag from becoming its own attribute. It still
                ' controls whether DatumVzniku is emitted.
                Return Me.datumVznikuFieldSpecified
            End Get
            Set(ByVal value As Boolean)
                Me.datumVznikuFieldSpecified = value
            End Set
        End Property
    End Class

    '''<remarks/>
    <Serializable(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.0.30319.1015"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute(AnonymousType:=true, [Namespace]:="http://nsess.public.cz/erms/v_01_01")>  _
    Partial Friend Class ermsAsynUdalosti

        ''' <summary>
        ''' This is an untyped Object array, so the compiler accepts any value. Only instances of
        ''' the types listed on Items have an element name mapped, and the serializer chooses each
        ''' element name from the runtime type of the item. In every entry the element name equals
        ''' the class name, so a VypraveniZruseni instance becomes a VypraveniZruseni element. Array
        ''' order is element order.
        ''' </summary>
        Private itemsField() As Object

        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute("DokumentOtevreni", GetType(DokumentOtevreni)),  _
         System.Xml.Serialization.XmlElementAttribute("DokumentPostoupeni", GetType(DokumentPostoupeni)),  _
         System.Xml.Serialization.XmlElementAttribute("DokumentUprava", GetType(DokumentUprava)),  _
         System.Xml.Serialization.XmlElementAttribute("DokumentUzavreni", GetType(DokumentUzavreni)),  _
         System.Xml.Serialization.XmlElementAttribute("DokumentVlozeniDoSpisu", GetType(DokumentVlozeniDoSpisu)),  _
         System.Xml.Serialization.XmlElementAttribute("DokumentVraceni", GetType(DokumentVraceni)),  _
         System.Xml.Serialization.XmlElementAttribute("DokumentVyjmutiZeSpisu", GetType(DokumentVyjmutiZeSpisu)),  _
         System.Xml.Serialization.XmlElementAttribute("DokumentVyrizeni", GetType(DokumentVyrizeni)),  _
         System.Xml.Serialization.XmlElementAttribute("DokumentZmenaZpracovatele", GetType(DokumentZmenaZpracovatele)),  _
         System.Xml.Serialization.XmlElementAttribute("DokumentZruseni", GetType(DokumentZruseni)),  _
         System.Xml.Serialization.XmlElementAttribute("DoruceniUprava", GetType(DoruceniUprava)),  _
         System.Xml.Serialization.XmlElementAttribute("SouborNovaVerze", GetType(SouborNovaVerze)),  _
         System.Xml.Serialization.XmlElementAttribute("SouborVlozitKDokumentu", GetType(SouborVlozitKDokumentu)),  _
         System.Xml.Serialization.XmlElementAttribute("SouborVlozitKVypraveni", GetType(SouborVlozitKVypraveni)),  _
         System.Xml.Serialization.XmlElementAttribute("SouborVyjmoutZDokumentu", GetType(SouborVyjmoutZDokumentu)),  _
         System.Xml.Serialization.XmlElementAttribute("SouborVyjmoutZVypraveni", GetType(SouborVyjmoutZVypraveni)),  _
         System.Xml.Serialization.XmlElementAttribute("SouborZalozeni", GetType(SouborZalozeni)),  _
         System.Xml.Serialization.XmlElementAttribute("SouborZruseni", GetType(SouborZruseni)),  _
         System.Xml.Serialization.XmlElementAttribute("SpisOtevreni", GetType(SpisOtevreni)),  _
         System.Xml.Serialization.XmlElementAttribute("SpisPostoupeni", GetType(SpisPostoupeni)),  _
         System.Xml.Serialization.XmlElementAttribute("SpisUprava", GetType(SpisUprava)),  _
         System.Xml.Serialization.XmlElementAttribute("SpisUzavreni", GetType(SpisUzavreni)),  _
         System.Xml.Serialization.XmlElementAttribute("SpisVraceni", GetType(SpisVraceni)),  _
         System.Xml.Serialization.XmlElementAttribute("SpisVyrizeni", GetType(SpisVyrizeni)),  _
         System.Xml.Serialization.XmlElementAttribute("SpisZalozeni", GetType(SpisZalozeni)),  _
         System.Xml.Serialization.XmlElementAttribute("SpisZmenaZpracovatele", GetType(SpisZmenaZpracovatele)),  _
         System.Xml.Serialization.XmlElementAttribute("SpisZruseni", GetType(SpisZruseni)),  _
         System.Xml.Serialization.XmlElementAttribute("VypraveniDoruceno", GetType(VypraveniDoruceno)),  _
         System.Xml.Serialization.XmlElementAttribute("VypraveniPredatVypravne", GetType(VypraveniPredatVypravne)),  _
         System.Xml.Serialization.XmlElementAttribute("VypraveniUprava", GetType(VypraveniUprava)),  _
         System.Xml.Serialization.XmlElementAttribute("VypraveniVypraveno", GetType(VypraveniVypraveno)),  _
         System.Xml.Serialization.XmlElementAttribute("VypraveniZalozeni", GetType(VypraveniZalozeni)),  _
         System.Xml.Serialization.XmlElementAttribute("VypraveniZruseni", GetType(VypraveniZruseni))>  _
        Friend Property Items() As Object()
            Get
                ' Returns the array itself, not a copy. Replacing an entry through the returned
                ' array changes this object, and a Nothing array yields no event elements.
                Return Me.itemsField
            End Get
            Set(ByVal value() As Object)
                Me.itemsField = value
            End Set
        End Property
    End Class

    '''<remarks/>
    <Serializable(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.0.30319.1015"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute(AnonymousType:=true, [Namespace]:="http://nsess.public.cz/erms/v_01_01")>  _
    Partial Friend Class ermsAsynZpravy

        ''' <summary>
        ''' The XmlElement("Zprava") marking on the property flattens the array: each entry becomes
        ''' a Zprava element directly inside Zpravy, with no extra wrapper element per array. A
        ''' Nothing array and an empty array both yield no Zprava children.
        ''' </summary>
        Private zpravaField() As Zprava

        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute("Zprava")>  _
        Friend Property Zprava() As Zprava()
            Get
                Return Me.zpravaField
            End Get
            Set(ByVal value() As Zprava)
                Me.zpravaField = value
            End Set
        End Property
    End Class

    '''<remarks/>
    <Serializable(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.0.30319.1015"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute(AnonymousType:=true, [Namespace]:="http://nsess.public.cz/erms/v_01_01")>  _
    Partial Friend Class Zprava

        ''' <summary>
        ''' Zprava holds a code (Kod) and a nullable description (Popis) as child elements.
        ''' UdalostId, Poradi and DatumVzniku are attributes. DatumVzniku uses the same "Specified"
        ''' companion pattern as ermsAsyn, so the date appears only while DatumVznikuSpecified is
        ''' True.
        ''' </summary>
        Private kodField As String

        Private popisField As String

        ''' <summary>
        ''' UdalostId has the same Integer type as the UdalostId attribute on VypraveniZalozeni and
        ''' VypraveniZruseni, so values from a message and an event can be compared directly.
        ''' Unassigned, it reads as 0.
        ''' </summary>
        Private udalostIdField As Integer

        Private poradiField As Integer

        Private datumVznikuField As Date

        Private datumVznikuFieldSpecified As Boolean

        '''<remarks/>
        Friend Property Kod() As String
            Get
                Return Me.kodField
            End Get
            Set(ByVal value As String)
                Me.kodField = value
            End Set
        End Property

        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)>  _
        Friend Property Popis() As String
            Get
                ' Popis is marked IsNullable:=true, so a Nothing description is written as an
                ' element marked xsi:nil="true" rather than omitted. Kod has no such marking, so a
                ' Nothing Kod simply leaves its element out.
                Return Me.popisField
            End Get
            Set(ByVal value As String)
                Me.popisField = value
            End Set
        End Property

        '''<remarks/>
        <System.Xml.Serialization.XmlAttributeAttribute()>  _
        Friend Property UdalostId() As Integer
            Get
                Return Me.udalostIdField
            End Get
            Set(ByVal value As Integer)
                Me.udalostIdField = value
            End Set
        End Property

        '''<remarks/>
        <System.Xml.Serialization.XmlAttributeAttribute()>  _
        Friend Property Poradi() As Integer
            Get
                Return Me.poradiField
            End Get
            Set(ByVal value As Integer)
                Me.poradiField = value
            End Set
        End Property

        '''<remarks/>
        <System.Xml.Serialization.XmlAttributeAttribute()>  _
        Friend Property DatumVzniku() As Date
            Get
                ' Assigning a date here does not make it appear by itself. DatumVznikuSpecified
                ' must also be True.
                Return Me.datumVznikuField
            End Get
            Set(ByVal value As Date)
                Me.datumVznikuField = value
            End Set
        End Property

        '''<remarks/>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Friend Property DatumVznikuSpecified() As Boolean
            Get
                ' This flag is ignored as an attribute of its own but follows the "Specified"
                ' convention, so it decides whether DatumVzniku is written. It defaults to False.
                Return Me.datumVznikuFieldSpecified
            End Get
            Set(ByVal value As Boolean)
                Me.datumVznikuFieldSpecified = value
            End Set
        End Property
    End Class

    '''<remarks/>
    <Serializable(), _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.0.30319.1015"), _
     System.Diagnostics.DebuggerStepThroughAttribute(), _
     System.ComponentModel.DesignerCategoryAttribute("code"), _
     System.Xml.Serialization.XmlTypeAttribute(AnonymousType:=True, [Namespace]:="http://nsess.public.cz/erms/v_01_01")> _
    Partial Friend Class SeznamDokumentuProPostoupeniRequest

        ''' <summary>
        ''' SeznamDokumentuProPostoupeniRequest carries no payload at all, only tAutorizace and the
        ''' Zdroj and Cil attributes. The reply, SeznamDokumentuProPostoupeniResponse, returns a
        ''' list of document profiles.
        ''' </summary>
        Private autorizaceField As tAutorizace

        Private zdrojField As String

        Private cilField As String

        '''<remarks/>
        Friend Property Autorizace() As tAutorizace
            Get
                Return Me.autorizaceField
            End Get
            Set(ByVal value As tAutorizace)
                Me.autorizaceField = value
            End Set
        End Property

        '''<remarks/>
        <System.Xml.Serialization.XmlAttributeAttribute()> _
        Friend Property Zdroj() As String
            Get
                Return Me.zdrojField
            End Get
            Set(ByVal value As String)
                Me.zdrojField = value
            End Set
        End Property

        '''<remarks/>
        <System.Xml.Serialization.XmlAttributeAttribute()> _
        Friend Property Cil() As String
            Get
                Return Me.cilField
            End Get
            Set(ByVal value As String)
                Me.cilField = value
            End Set
        End Property
    End Class

    '''<remarks/>
    <Serializable(), _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.0.30319.1015"), _
     System.Diagnostics.DebuggerStepThroughAttribute(), _
     System.ComponentModel.DesignerCategoryAttribute("code"), _
     System.Xml.Serialization.XmlTypeAttribute(AnonymousType:=True, [Namespace]:="http://nsess.public.cz/erms/v_01_01")> _
    Partial Friend Class SeznamDokumentuProPostoupeniResponse

        ''' <summary>
        ''' This is an array of tProfilDokumentu. The XmlElement("ProfilDokumentu") marking turns
        ''' each entry into a repeated ProfilDokumentu element placed directly in the response, with
        ''' no wrapper. When the reply has no profiles the array stays Nothing, so check for Nothing
        ''' before taking its Length.
        ''' </summary>
        Private profilDokumentuField() As tProfilDokumentu

        Private operaceStatusField As tOperaceStatus

        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute("ProfilDokumentu")> _
        Friend Property ProfilDokumentu() As tProfilDokumentu()
            Get
                Return Me.profilDokumentuField
            End Get
            Set(ByVal value As tProfilDokumentu())
                Me.profilDokumentuField = value
            End Set
        End Property

        '''<remarks/>
        Friend Property OperaceStatus() As tOperaceStatus
            Get
                Return Me.operaceStatusField
            End Get
            Set(ByVal value As tOperaceStatus)
                Me.operaceStatusField = value
            End Set
        End Property
    End Class

    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.1"),
     System.Diagnostics.DebuggerStepThroughAttribute(),
     System.ComponentModel.DesignerCategoryAttribute("code")>
    Partial Friend Class SpisZalozeniCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs

        ''' <summary>
        ''' The results array is filled by whoever constructs these args. Result reads only index 0,
        ''' so any further slots are ignored.
        ''' </summary>
        Private results() As Object

        ''' <summary>
        ''' The exception, cancelled and userState arguments go to the AsyncCompletedEventArgs base,
        ''' which owns the error and cancellation state. The array is stored by reference, not
        ''' copied.
        ''' </summary>
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub

        '''<remarks/>
        Friend ReadOnly Property Result() As SpisZalozeniResponse
            Get
                ' RaiseExceptionIfNecessary must run before results is touched. If the call was
                ' cancelled it throws InvalidOperationException, and if the call failed it throws
                ' TargetInvocationException wrapping the original error. Without this check, a
                ' failed call would surface as a confusing cast or index error instead.
                Me.RaiseExceptionIfNecessary
                ' CType converts slot 0 to SpisZalozeniResponse. If results is Nothing this throws
                ' NullReferenceException, if it is empty it throws IndexOutOfRangeException, and
                ' if slot 0 holds another type it throws InvalidCastException. A Nothing in slot 0
                ' is returned as Nothing.
                Return CType(Me.results(0),SpisZalozeniResponse)
            End Get
        End Property
    End Class

    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.1"),
     System.Diagnostics.DebuggerStepThroughAttribute(),
     System.ComponentModel.DesignerCategoryAttribute("code")>
    Partial Friend Class DokumentZalozeniCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs

        ''' <summary>
        ''' Same pattern as SpisZalozeniCompletedEventArgs. Only slot 0 is read, and it is cast to
        ''' DokumentZalozeniResponse.
        ''' </summary>
        Private results() As Object

        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub

        '''<remarks/>
        Friend ReadOnly Property Result() As DokumentZalozeniResponse
            Get
                ' This throws for a cancelled or failed call before any result is read, the same
                ' as in SpisZalozeniCompletedEventArgs.
                Me.RaiseExceptionIfNecessary
                ' Slot 0 must hold a DokumentZalozeniResponse or Nothing. Any other type throws
                ' InvalidCastException, and a Nothing or empty array throws before the cast.
                Return CType(Me.results(0),DokumentZalozeniResponse)
            End Get
        End Property
    End Class

    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.1"),
     System.Diagnostics.DebuggerStepThroughAttribute(),
     System.ComponentModel.DesignerCategoryAttribute("code")>
    Partial Friend Class DokumentPostoupeniZadostCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs

        ''' <summary>
        ''' Same stored array as in the other args classes, but the result is exposed through a
        ''' property named after its type rather than Result. Code written against Result will not
        ''' find it here.
        ''' </summary>
        Private results() As Object

        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub

        '''<remarks/>
        Friend ReadOnly Property DokumentPostoupeniZadostResponse() As DokumentPostoupeniZadostResponse
            Get
                ' The cancellation and error check runs first, as in the other args classes, so an
                ' inspection of this property after a failed call throws instead of returning
                ' stale data.
                Me.RaiseExceptionIfNecessary
                ' Casts slot 0 to DokumentPostoupeniZadostResponse. The same Nothing, empty-array
                ' and wrong-type failures apply as for the other Result properties.
                Return CType(Me.results(0),DokumentPostoupeniZadostResponse)
            End Get
        End Property
    End Class
End Namespace
