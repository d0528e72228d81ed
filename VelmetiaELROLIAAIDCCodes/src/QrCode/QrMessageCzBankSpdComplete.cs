using System;

namespace Velmetia.ELROLIA.AIDCCodes.QrCode
{
    /// <summary>
    /// Úplná varianta Short Payment Descriptor (SPD)
    /// </summary>
    public class QrMessageCzBankSpdComplete : QrMessageCzBankSpdCommon, IQrMessageFormats
    {
        #region Public properties
        /// <summary>
        /// Identifikace platby pro příjemce, maximálně 16 číslic.
        /// <para/>
        /// Pole RF je <b>volitelné</b>, povoleny jsou pouze číslice (0-9).
        /// </summary>
        public string RecipientIdent { get; set; }
        /// <summary>
        /// Jméno (název) příjemce platby, maximálně 35 znaků.
        /// <para/>
        /// Pole RN je <b>volitelné</b>.
        /// </summary>
        public string RecipientName { get; set; }
        /// <summary>
        /// Typ platby, maximálně 3 znaky, např. "<c>IP</c>".
        /// <para/>
        /// Pole PT je <b>volitelné</b>.
        /// </summary>
        public string PaymentType { get; set; }
        /// <summary>
        /// Typ notifikace:
        /// 
        /// <list type="bullet">
        /// <item><description>
        /// <c>P</c> - Notifikace na telefon
        /// </description></item>
        /// <item><description>
        /// <c>E</c> - Notifikace na email
        /// </description></item>
        /// </list>
        /// 
        /// Cíl notifikace se zadává v <see cref="NotificationAdress"/> (jeho existence není ověřována).
        /// <para/>
        /// Pole NT je <b>volitelné</b>.
        /// </summary>
        public QrMessageSpdNotificationType NotificationType { get; set; }
        /// <summary>
        /// Notifikační cíl (telefonní číslo nebo eMail dle <see cref="NotificationType"/>), maximálně 320 znaků.
        /// <para/>
        /// Pole NTA je <b>volitelné</b>.
        /// </summary>
        public string NotificationAdress { get; set; }
        /// <summary>
        /// Periodicita platby v měsících.
        /// <para/>
        /// Pole X-PER je <b>volitelné</b>, datový typ je <b>i</b>nt.
        /// </summary>
        public int? RepeatPeriod { get; set; }
        /// <summary>
        /// Identifikátor plátce, maximálně 20 znaků.
        /// <para/>
        /// Pole X-ID je <b>volitelné</b>.
        /// </summary>
        public string PayerIdent { get; set; }
        /// <summary>
        /// URL, maximálně 140 znaků.
        /// <para/>
        /// Pole X-URL je <b>volitelné</b>.
        /// </summary>
        public string PayerUrl { get; set; }
        #endregion
        #region Tvorba obsahu zprávy a přidávání atributů
        /// <summary>
        /// Přidá všechny Klíč-Hodnota dvojice <see cref="SpdKeyValue"/> z informací, které nesou položky z <see cref="QrMessageCzBankSpdComplete"/>
        /// přes metodu <see cref="AddToCode(string, string, Nullable{int}, string, bool)"/>.
        /// <para/>
        /// Pozor! Pokud je přidána hodnota, která má <paramref name="isLiable"/> = true, tak pak není hodnota vyplněna, 
        /// dojde pak k vyhození exception!
        /// </summary>
        protected override void AddSpdKeyValues()
        {
            // Base keys come first, so without CRC the output keeps that order, followed by these.
            base.AddSpdKeyValues();

            // RF keeps digits only, so "RF-001" becomes "001".
            this.AddToCode("RF", this.RecipientIdent,                      16, "0123456789", false);
            this.AddToCode("RN", this.RecipientName,                       35, false);
            this.AddToCode("PT", this.PaymentType,                          3, false);
            // NotificationTypeString is null for any value other than Phone or Email, and NT is
            // then left out.
            this.AddToCode("NT", this.NotificationTypeString,               1, false);
            // NTA is written whenever it is set, independently of NT.
            this.AddToCode("NTA", this.NotificationAdress,                320, false);
            // RepeatPeriod uses the int overload: 3 gives "3", and null omits X-PER.
            this.AddToCode("X-PER", this.RepeatPeriod, false);
            this.AddToCode("X-ID", this.PayerIdent,                        20, false);
            this.AddToCode("X-URL", this.PayerUrl,                        140, false);
        }
        /// <summary>
        /// Aktuální text dle hodnoty <see cref="NotificationType"/>
        /// </summary>
        protected string NotificationTypeString
        {
            get
            {
                switch (this.NotificationType)
                {
                    case QrMessageSpdNotificationType.Phone: return "P";
                    case QrMessageSpdNotificationType.Email: return "E";
                    // Null makes AddToCode skip NT rather than write an empty key.
                    default: return null;
                }
            }
        }
        #endregion
    }
}
