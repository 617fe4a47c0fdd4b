using System;

namespace DMPLibrary.Tools
{
    /// <summary>A random (version 4) UUID.</summary>
    public class UUID
    {
        private readonly Guid valeur;

        private UUID(Guid valeur)
        {
            this.valeur = valeur;
        }

        public static UUID randomUUID()
        {
            return new UUID(Guid.NewGuid());
        }

        /// <summary>The UUID in its 36-character form, e.g. "5917f307-f374-4fae-b57d-f0e3303b0c0e".</summary>
        public string getValue()
        {
            return valeur.ToString("D");
        }
    }
}
