/*
 * Generic contract pairing a Properties slot with capture and apply; T must be a reference type.
 */
namespace Elvetix.Core.Win.UI.ElvetixLayoutManager
{
    public interface IElvetixPropertiesControl<T> where T : class
    {
        T Properties { get; set; }

        T CaptureProperties();
        void ApplyProperties(T properties);
        void ApplyProperties();
    }
}
