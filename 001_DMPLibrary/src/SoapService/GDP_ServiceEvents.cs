// Completion events of GDP_Service's asynchronous calls.
namespace DMPLibrary.SoapService
{
    using System;
    using System.ComponentModel;

    /// <summary>
    /// Handler signatures for the completion of GDP_Service's asynchronous revise, add and
    /// demographics calls.
    /// </summary>
    public delegate void PatientRevise_PRPA_IN201314UV02CompletedEventHandler(object sender, PatientRevise_PRPA_IN201314UV02CompletedEventArgs e);

    public delegate void PatientAdd_PRPA_IN201311UV02CompletedEventHandler(object sender, PatientAdd_PRPA_IN201311UV02CompletedEventArgs e);

    public delegate void PatientGetDemographics_PRPA_IN201307UV02CompletedEventHandler(object sender, PatientGetDemographics_PRPA_IN201307UV02CompletedEventArgs e);

    /// <summary>
    /// Holds the raw result array of an asynchronous revise call.
    /// </summary>
    public class PatientRevise_PRPA_IN201314UV02CompletedEventArgs : AsyncCompletedEventArgs
    {
        private object[] results;

        /// <summary>
        /// Internal, so only code in this assembly builds these arguments.
        /// </summary>
        internal PatientRevise_PRPA_IN201314UV02CompletedEventArgs(object[] results, Exception exception, bool cancelled, object userState) :
                base(exception, cancelled, userState)
        {
            this.results = results;
        }

        /// <summary>
        /// RaiseExceptionIfNecessary throws first when the call failed or was cancelled, so
        /// results[0] is read only after a successful call.
        /// </summary>
        public PRPA_IN201314UV02_ResponseType Result
        {
            get
            {
                this.RaiseExceptionIfNecessary();
                return ((PRPA_IN201314UV02_ResponseType)(this.results[0]));
            }
        }
    }

    public class PatientAdd_PRPA_IN201311UV02CompletedEventArgs : AsyncCompletedEventArgs
    {
        private object[] results;

        internal PatientAdd_PRPA_IN201311UV02CompletedEventArgs(object[] results, Exception exception, bool cancelled, object userState) :
                base(exception, cancelled, userState)
        {
            this.results = results;
        }

        /// <summary>
        /// Same pattern: throws on failure or cancellation, then casts the first result.
        /// </summary>
        public PRPA_IN201311UV02_ResponseType Result
        {
            get
            {
                this.RaiseExceptionIfNecessary();
                return ((PRPA_IN201311UV02_ResponseType)(this.results[0]));
            }
        }
    }

    public class PatientGetDemographics_PRPA_IN201307UV02CompletedEventArgs : AsyncCompletedEventArgs
    {
        private object[] results;

        internal PatientGetDemographics_PRPA_IN201307UV02CompletedEventArgs(object[] results, Exception exception, bool cancelled, object userState) :
                base(exception, cancelled, userState)
        {
            this.results = results;
        }

        /// <summary>
        /// The demographics result is typed PRPA_IN201308UV02, the reply message itself, rather
        /// than a ResponseType class like the two above.
        /// </summary>
        public PRPA_IN201308UV02 Result
        {
            get
            {
                this.RaiseExceptionIfNecessary();
                return ((PRPA_IN201308UV02)(this.results[0]));
            }
        }
    }
}
