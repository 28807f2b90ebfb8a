/*
 * PageData locates one page by image file path and index within that file;
 * LayoutTrainingInformation pairs a class ID with the pages of one document.
 */
using System;
using System.Collections.Generic;

namespace Galtarix.Mailroom.NewSamples.ClassificationOnlineLearning.Layout
{
    struct PageData
    {
        public String ImageFilePath { get; set; }
        public int IndexInFile { get; set; }
    }

    class LayoutTrainingInformation
    {
        public int ClassId { get; set; }
        public List<PageData> Pages { get; set; }
    }
}
