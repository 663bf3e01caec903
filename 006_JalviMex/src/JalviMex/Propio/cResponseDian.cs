/*
 * Holds a received response as a tree of plain objects that can be set from outside. cResponseDian
 * wraps a cEnvelope, which splits into a cHeader and a cBody, and the header carries the cAction
 * and cSecurity parts defined alongside. The constructors fill nothing, so every reference stays
 * null until it is assigned.
 */
namespace JalviMex.Propio
{
    public class cResponseDian
    {
        private cEnvelope envelopeField;

        public cResponseDian()
        {
        }

        /// <summary>
        /// This is the root entry point. A reader reaches the result through Envelope, then Body,
        /// and so on, and has to check each level for null before going down, because no level is
        /// created by default.
        /// </summary>
        public cEnvelope Envelope
        {
            get
            {
                return this.envelopeField;
            }
            set
            {
                this.envelopeField = value;
            }
        }
    }

    public class cEnvelope
    {
        private cHeader headerField;

        private cBody bodyField;

        public cEnvelope()
        {
        }

        public cHeader Header
        {
            get
            {
                return this.headerField;
            }
            set
            {
                this.headerField = value;
            }
        }

        public cBody Body
        {
            get
            {
                return this.bodyField;
            }
            set
            {
                this.bodyField = value;
            }
        }
    }

    public class cHeader
    {
        private cAction actionField;

        private cSecurity securityField;

        public cHeader()
        {
        }

        public cAction Action
        {
            get
            {
                return this.actionField;
            }
            set
            {
                this.actionField = value;
            }
        }

        public cSecurity Security
        {
            get
            {
                return this.securityField;
            }
            set
            {
                this.securityField = value;
            }
        }
    }
}
