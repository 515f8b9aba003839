' Declares one handler delegate type per asynchronous web-service operation, so each operation's
' completion notification passes the raising object plus an argument object whose type belongs to
' that operation alone. The delegates hold no state and require no call order; they only fix the
' signature a subscriber's method must have. Option Strict Off applies to this file only and
' allows implicit narrowing conversions and late binding here. Option Explicit On still requires
' every variable to be declared.
Option Strict Off
Option Explicit On

Imports System
Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.Xml.Serialization

Namespace com.radioreference.api

    ''' <summary>
    ''' The GeneratedCodeAttribute on each declaration names the System.Web.Services tooling as its
    ''' producer, which code-analysis tools use to skip or treat such members separately; it does
    ''' not change how the delegate behaves at run time.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.18408")>
    Public Delegate Sub fccGetCallsignCompletedEventHandler(ByVal sender As Object, ByVal e As fccGetCallsignCompletedEventArgs)

    ''' <summary>
    ''' Like every delegate here, this is a Sub, so a handler returns nothing to the code that
    ''' raises the event, and an exception thrown inside a handler propagates back into that raising
    ''' code.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.18408")>
    Public Delegate Sub fccGetProxCallsignsCompletedEventHandler(ByVal sender As Object, ByVal e As fccGetProxCallsignsCompletedEventArgs)

    ''' <summary>
    ''' Delegate types are multicast: when several handlers of this type are combined, invoking the
    ''' combined delegate calls them in the order they were added.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.18408")>
    Public Delegate Sub fccGetRadioServiceCodeCompletedEventHandler(ByVal sender As Object, ByVal e As fccGetRadioServiceCodeCompletedEventArgs)

    ''' <summary>
    ''' The second parameter is typed per operation, so a handler for this delegate reads its
    ''' outcome without a cast. The sender is Object and must be converted before it is used as
    ''' anything more specific.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.18408")>
    Public Delegate Sub getAgencyFreqsByTagCompletedEventHandler(ByVal sender As Object, ByVal e As getAgencyFreqsByTagCompletedEventArgs)

    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.18408")>
    Public Delegate Sub getAgencyInfoCompletedEventHandler(ByVal sender As Object, ByVal e As getAgencyInfoCompletedEventArgs)

    ''' <summary>
    ''' VB relaxed delegate conversion lets one method serve several of these delegates only when
    ''' its second parameter is a type to which every involved argument type widens; otherwise each
    ''' operation needs its own handler method.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.18408")>
    Public Delegate Sub getCountiesByListCompletedEventHandler(ByVal sender As Object, ByVal e As getCountiesByListCompletedEventArgs)

    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.18408")>
    Public Delegate Sub getCountryInfoCompletedEventHandler(ByVal sender As Object, ByVal e As getCountryInfoCompletedEventArgs)

    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.18408")>
    Public Delegate Sub getCountryListCompletedEventHandler(ByVal sender As Object, ByVal e As getCountryListCompletedEventArgs)

    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.18408")>
    Public Delegate Sub getCountyFreqsByTagCompletedEventHandler(ByVal sender As Object, ByVal e As getCountyFreqsByTagCompletedEventArgs)

    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.18408")>
    Public Delegate Sub getCountyInfoCompletedEventHandler(ByVal sender As Object, ByVal e As getCountyInfoCompletedEventArgs)

    ''' <summary>
    ''' RemoveHandler matches on both the target object and the method, so it must name the same
    ''' pair given to AddHandler. A handler left attached keeps its target object reachable for as
    ''' long as the event source lives.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.18408")>
    Public Delegate Sub getMetroAreaCompletedEventHandler(ByVal sender As Object, ByVal e As getMetroAreaCompletedEventArgs)

    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.18408")>
    Public Delegate Sub getMetroAreaInfoCompletedEventHandler(ByVal sender As Object, ByVal e As getMetroAreaInfoCompletedEventArgs)

    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.18408")>
    Public Delegate Sub getModeCompletedEventHandler(ByVal sender As Object, ByVal e As getModeCompletedEventArgs)

    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.18408")>
    Public Delegate Sub getStateInfoCompletedEventHandler(ByVal sender As Object, ByVal e As getStateInfoCompletedEventArgs)

    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.18408")>
    Public Delegate Sub getStatesByListCompletedEventHandler(ByVal sender As Object, ByVal e As getStatesByListCompletedEventArgs)

    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.18408")>
    Public Delegate Sub getSubcatFreqsCompletedEventHandler(ByVal sender As Object, ByVal e As getSubcatFreqsCompletedEventArgs)

    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.18408")>
    Public Delegate Sub getTagCompletedEventHandler(ByVal sender As Object, ByVal e As getTagCompletedEventArgs)

    ''' <summary>
    ''' The getTrs delegates from here through getTrsVoice differ only in the argument type they
    ''' carry, so changing one signature means changing every handler method bound to that delegate.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.18408")>
    Public Delegate Sub getTrsBySysidCompletedEventHandler(ByVal sender As Object, ByVal e As getTrsBySysidCompletedEventArgs)

    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.18408")>
    Public Delegate Sub getTrsDetailsCompletedEventHandler(ByVal sender As Object, ByVal e As getTrsDetailsCompletedEventArgs)

    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.18408")>
    Public Delegate Sub getTrsFlavorCompletedEventHandler(ByVal sender As Object, ByVal e As getTrsFlavorCompletedEventArgs)

    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.18408")>
    Public Delegate Sub getTrsSitesCompletedEventHandler(ByVal sender As Object, ByVal e As getTrsSitesCompletedEventArgs)

    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.18408")>
    Public Delegate Sub getTrsTalkgroupCatsCompletedEventHandler(ByVal sender As Object, ByVal e As getTrsTalkgroupCatsCompletedEventArgs)

    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.18408")>
    Public Delegate Sub getTrsTalkgroupsCompletedEventHandler(ByVal sender As Object, ByVal e As getTrsTalkgroupsCompletedEventArgs)

    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.18408")>
    Public Delegate Sub getTrsTypeCompletedEventHandler(ByVal sender As Object, ByVal e As getTrsTypeCompletedEventArgs)

    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.18408")>
    Public Delegate Sub getTrsVoiceCompletedEventHandler(ByVal sender As Object, ByVal e As getTrsVoiceCompletedEventArgs)

    ''' <summary>
    ''' Public visibility lets code outside this assembly declare and subscribe handlers of these
    ''' types, and narrowing it would break any such external subscriber.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.18408")>
    Public Delegate Sub getUserDataCompletedEventHandler(ByVal sender As Object, ByVal e As getUserDataCompletedEventArgs)

    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.18408")>
    Public Delegate Sub getUserFeedBroadcastsCompletedEventHandler(ByVal sender As Object, ByVal e As getUserFeedBroadcastsCompletedEventArgs)

    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.18408")>
    Public Delegate Sub getZipcodeInfoCompletedEventHandler(ByVal sender As Object, ByVal e As getZipcodeInfoCompletedEventArgs)

    ''' <summary>
    ''' Each delegate name appears in caller code, in Dim, AddHandler and AddressOf conversions.
    ''' Renaming one of these search delegates, or changing its argument type, therefore breaks
    ''' every caller that refers to it by name.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.18408")>
    Public Delegate Sub searchCountyFreqCompletedEventHandler(ByVal sender As Object, ByVal e As searchCountyFreqCompletedEventArgs)

    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.18408")>
    Public Delegate Sub searchMetroFreqCompletedEventHandler(ByVal sender As Object, ByVal e As searchMetroFreqCompletedEventArgs)

    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.18408")>
    Public Delegate Sub searchStateFreqCompletedEventHandler(ByVal sender As Object, ByVal e As searchStateFreqCompletedEventArgs)

End Namespace
