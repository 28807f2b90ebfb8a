/*
 * Names four project source kinds as int values, numbered 0 to 3 in declaration order.
 */
namespace Galtarix.Cascade.Extensions
{
    public enum eProjectSourceType : int
    {
        /// <summary>
        /// Values are implicit, so reordering members changes their numbers.
        /// </summary>
        ProjectClass,
        Class,
        RootFolder,
        Folder
    }

}
