using System;

#pragma warning disable CA1008 // Enums should have zero value

namespace Galtarix.TransConf.Repository.Interface
{
    /*
     * 1. Not very portable but necessary to enable Json serialization.
     * 2. Also, this is a Flags enum so the values defined for each
     * license can be stored in .NET projects without conflict.
     * 3. Not all licenses are used whilst building a project
     */

    /// <summary>
    /// These names must match the TransformationDesigner.Project.ProjectLicenseFeatures enum as the associated
    /// strings and enum values are currently stored in projects (ktm and ksp)
    /// </summary>
    [Flags]
    public enum ProjectLicenseFeatures
    {
        /// <summary>
        /// Values are powers of two so that several features can be combined in one field. The
        /// names and numbers are stored in saved projects, so existing ones must not change.
        /// </summary>
        None = 0,
        A2iAFieldReader =  0x01,
        A2iACheckReader = 0x02,
        A2iADocumentReader = 0x04,
        Arabic = 0x08,
        Barcode = 0x010,
        Clarity = 0x020,
        CheckProcessingWorldwide = 0x040,
        CheckProcessingUsHighAccuracy = 0x080,
        CheckUsability = 0x0100,
        CursiveHandprint = 0x0200,
        DocumentLibraries = 0x0400,
        /// <summary>
        /// New features must take the next unused bit.
        /// </summary>
        AzureRecognitionWithTungstenKey = 0x0800,
    }
}
