/*
 * Abstract base for actions that produce a file; each subclass must report the extension its
 * output file gets.
 */
using System;
using System.Runtime.Serialization;
namespace Elvetix.Core.Tasks.Actions
{
    [Serializable]
    [DataContract]
    public abstract class FileOuptutActionPropertiesBase : TaskActionPropertiesBase
    {
        public abstract string DefaultFileExtension { get; }
    }
}
