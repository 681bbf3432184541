using System;
using System.Windows.Forms;

namespace Attribution
{
    /// <summary>
    /// AllowMultiple lets one type carry several Author attributes, and the usage targets limit it
    /// to classes, structs, enums and interfaces.
    /// </summary>
    [AttributeUsage((AttributeTargets.Class | AttributeTargets.Struct | AttributeTargets.Enum | AttributeTargets.Interface), AllowMultiple = true), Author("Doe, Jane")]
    internal class AuthorAttribute : Attribute
    {
        // Methods
        public AuthorAttribute(string name)
        {
        }
    }
}
