/*
 * Declares the settings of a customer-verification action: an integer service account id, three
 * magnetic-stripe track strings, a card number, method and type strings, and an output variable
 * name. Every property is a named entry reached through the inherited GetProperty and SetProperty;
 * the id is stored as text and parsed with Convert.ToInt32 on each read.
 */
using System;

using Elvetix.Core.ObjectSerializer;

using Newtonsoft.Json;


namespace Elvetix.Core.AdvancedRelationships.ActionType.Services.Blackboard
{
    [AdvRelAction(AdvRelsActionType.BlackboardVerifyCustomer, "Blackboard Verify Customer Action", "This will verify a customer using the Blackboard Transact API.", Group = "Services/Blackboard")]
    [DesktopAdvRelAction(Desktop.AdvRelsDesktopScreenContexts.ManifestScreens)]
    [MobileAdvRelAction(Mobile.AdvRelsMobileScreenContexts.ManifestScreens)]
    [SerializableObject]
    public class BlackboardVerifyCustomerAction : AdvRelActionJson
    {
        [SerializableProperty]
        public int BlackboardTransactApiServiceAccountId
        {
            get { return Convert.ToInt32(GetProperty("BlackboardTransactApiServiceAccountId", "0")); }
            set { SetProperty("BlackboardTransactApiServiceAccountId", value.ToString()); }
        }

        /// <summary>
        /// The three track values and the card number are independent string entries; nothing here
        /// checks which of them are filled in.
        /// </summary>
        [SerializableProperty]
        public string CardMagStripeTrack1
        {
            get { return GetProperty("CardMagStripeTrack1", null); }
            set { SetProperty("CardMagStripeTrack1", value); }
        }

        [SerializableProperty]
        public string CardMagStripeTrack2
        {
            get { return GetProperty("CardMagStripeTrack2", null); }
            set { SetProperty("CardMagStripeTrack2", value); }
        }

        [SerializableProperty]
        public string CardMagStripeTrack3
        {
            get { return GetProperty("CardMagStripeTrack3", null); }
            set { SetProperty("CardMagStripeTrack3", value); }
        }

        [SerializableProperty]
        public string CardNumber
        {
            get { return GetProperty("CardNumber", null); }
            set { SetProperty("CardNumber", value); }
        }

        [SerializableProperty]
        public string Method
        {
            get { return GetProperty("Method", null); }
            set { SetProperty("Method", value); }
        }

        /// <summary>
        /// Inside this class a bare Type in an expression binds to this string property, so
        /// System.Type members need the full System prefix.
        /// </summary>
        [SerializableProperty]
        public string Type
        {
            get { return GetProperty("Type", null); }
            set { SetProperty("Type", value); }
        }

        [SerializableProperty]
        public string OutputVariable
        {
            get { return GetProperty("OutputVariable", null); }
            set { SetProperty("OutputVariable", value); }
        }
    }
}
