namespace ALTEVO.Core.Identity.Resources {
    using System;
    
    
    /// <summary>
    ///   Třída s prostředky se silnými typy pro vyhledávání lokalizovaných řetězců atp.
    /// </summary>
    // Tato třída byla automaticky generována pomocí StronglyTypedResourceBuilder
    // třídou pomocí nástroje, jako je ResGen nebo Visual Studio.
    // Chcete-li přidat nebo odebrat člena, upravte soubor .ResX a potom znovu spusťte ResGen
    // s přepínačem /str, nebo znovu sestavte projekt VS.
    [global::System.CodeDom.Compiler.GeneratedCodeAttribute("System.Resources.Tools.StronglyTypedResourceBuilder", "17.0.0.0")]
    [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
    [global::System.Runtime.CompilerServices.CompilerGeneratedAttribute()]
    internal class Messages {
        
        private static global::System.Resources.ResourceManager resourceMan;
        
        private static global::System.Globalization.CultureInfo resourceCulture;
        
        [global::System.Diagnostics.CodeAnalysis.SuppressMessageAttribute("Microsoft.Performance", "CA1811:AvoidUncalledPrivateCode")]
        internal Messages() {
        }
        
        /// <summary>
        ///   Vrátí instanci ResourceManager použitou touto třídou.
        /// </summary>
        [global::System.ComponentModel.EditorBrowsableAttribute(global::System.ComponentModel.EditorBrowsableState.Advanced)]
        internal static global::System.Resources.ResourceManager ResourceManager {
            get {
                if (object.ReferenceEquals(resourceMan, null)) {
                    global::System.Resources.ResourceManager temp = new global::System.Resources.ResourceManager("ALTEVO.Core.Identity.Resources.Messages", typeof(Messages).Assembly);
                    resourceMan = temp;
                }
                return resourceMan;
            }
        }
        
        /// <summary>
        ///   Přepíše vlastnost CurrentUICulture aktuálního vlákna pro všechna
        ///   vyhledávání prostředků pomocí této třídy se silnými typy.
        /// </summary>
        [global::System.ComponentModel.EditorBrowsableAttribute(global::System.ComponentModel.EditorBrowsableState.Advanced)]
        internal static global::System.Globalization.CultureInfo Culture {
            get {
                return resourceCulture;
            }
            set {
                resourceCulture = value;
            }
        }
        
        /// <summary>
        ///   Vyhledá přeložený řetězec podobný Value of '{0}' is not defined..
        /// </summary>
        internal static string ClaimCantBeNull {
            get {
                return ResourceManager.GetString("ClaimCantBeNull", resourceCulture);
            }
        }
        
        /// <summary>
        ///   Vyhledá přeložený řetězec podobný In claims is defined impersonation level out of range..
        /// </summary>
        internal static string ClaimsContainsImpersonationLevelOutOfRange {
            get {
                return ResourceManager.GetString("ClaimsContainsImpersonationLevelOutOfRange", resourceCulture);
            }
        }
        
        /// <summary>
        ///   Vyhledá přeložený řetězec podobný In claims is missing defined impersonation level..
        /// </summary>
        internal static string ClaimsMissingImpersonationInfo {
            get {
                return ResourceManager.GetString("ClaimsMissingImpersonationInfo", resourceCulture);
            }
        }
        
        /// <summary>
        ///   Vyhledá přeložený řetězec podobný Type of claim {0} isn&apos;t defined..
        /// </summary>
        internal static string ClaimTypeCantBeNull {
            get {
                return ResourceManager.GetString("ClaimTypeCantBeNull", resourceCulture);
            }
        }
        
        /// <summary>
        ///   Vyhledá přeložený řetězec podobný Value of claim {0} isn&apos;t defined..
        /// </summary>
        internal static string ClaimValueCantBeNull {
            get {
                return ResourceManager.GetString("ClaimValueCantBeNull", resourceCulture);
            }
        }
        
        /// <summary>
        ///   Vyhledá přeložený řetězec podobný Value of claim {0} contains value delimiter (\n)..
        /// </summary>
        internal static string ClaimValueContainsValueDelimiter {
            get {
                return ResourceManager.GetString("ClaimValueContainsValueDelimiter", resourceCulture);
            }
        }
        
        /// <summary>
        ///   Vyhledá přeložený řetězec podobný Identity doesn&apos;t contain claim {0}..
        /// </summary>
        internal static string InsufficientIdentity {
            get {
                return ResourceManager.GetString("InsufficientIdentity", resourceCulture);
            }
        }
        
        /// <summary>
        ///   Vyhledá přeložený řetězec podobný Invalid certificate. Contact with application support..
        /// </summary>
        internal static string InvalidCertificate {
            get {
                return ResourceManager.GetString("InvalidCertificate", resourceCulture);
            }
        }
        
        /// <summary>
        ///   Vyhledá přeložený řetězec podobný Identity has to contain claim {0}..
        /// </summary>
        internal static string MissingIdentityClaim {
            get {
                return ResourceManager.GetString("MissingIdentityClaim", resourceCulture);
            }
        }
        
        /// <summary>
        ///   Vyhledá přeložený řetězec podobný Multiple impersonation is currently prohibited..
        /// </summary>
        internal static string MultipleImpersonationIsNotAllowedNow {
            get {
                return ResourceManager.GetString("MultipleImpersonationIsNotAllowedNow", resourceCulture);
            }
        }
        
        /// <summary>
        ///   Vyhledá přeložený řetězec podobný User isn&apos;t authenticated..
        /// </summary>
        internal static string Unauthenticated {
            get {
                return ResourceManager.GetString("Unauthenticated", resourceCulture);
            }
        }
        
        /// <summary>
        ///   Vyhledá přeložený řetězec podobný User doesn&apos;t has right {0} granted on object {1} in application {2}..
        /// </summary>
        internal static string UnauthorizedAccessByPermission {
            get {
                return ResourceManager.GetString("UnauthorizedAccessByPermission", resourceCulture);
            }
        }
        
        /// <summary>
        ///   Vyhledá přeložený řetězec podobný User doesn&apos;t have role {0}..
        /// </summary>
        internal static string UnauthorizedAccessByRole {
            get {
                return ResourceManager.GetString("UnauthorizedAccessByRole", resourceCulture);
            }
        }
        
        /// <summary>
        ///   Vyhledá přeložený řetězec podobný USER identity isn&apos;t from current principal..
        /// </summary>
        internal static string UserIdentityIsntFromCurrentPrincial {
            get {
                return ResourceManager.GetString("UserIdentityIsntFromCurrentPrincial", resourceCulture);
            }
        }
    }
}
