/*
 * Attached behavior that, once IsLoading is set true on an Image, queues a thumbnail request for
 * the page found in the Image's DataContext. It does this at once and again after each later
 * DataContext change. The page is either the DataContext itself or the first IPageInfo inside a
 * List<Object>. The request size comes from observed, actual or desired size, with 150 as the last
 * fallback.
 */
using System;
using System.Collections.Generic;
using System.Windows;
using System.Windows.Controls;
using System.Linq;
using Galtarix.Shared.WPF.Classes;
using Galtarix.Transformation.Interfaces;
using Galtarix.Transformation.UI;

namespace Galtarix.ProjectBuilder.DocumentSetUI.Behaviors
{
    /// <summary>
    /// This class is used to trigger loading an image when a control's DataContext is updated.
    /// </summary>
    public class LoadFromPageInfo
    {
        /// <summary>
        /// Attached bool that defaults to false; every change runs OnIsLoadingPropertyChanged,
        /// which does all the subscribing.
        /// </summary>
        public static readonly DependencyProperty IsLoadingProperty =
            DependencyProperty.RegisterAttached("IsLoading", typeof(bool), typeof(LoadFromPageInfo),
                new UIPropertyMetadata(false, OnIsLoadingPropertyChanged));

        public static bool GetIsLoading(DependencyObject o)
        {
            return (bool)o.GetValue(IsLoadingProperty);
        }

        public static void SetIsLoading(DependencyObject o, bool value)
        {
            o.SetValue(IsLoadingProperty, value);
        }

        /// <summary>
        /// Only Image targets are handled; other elements are ignored. Turning the flag on
        /// subscribes and also loads at once, because a DataContext set before the flag raises no
        /// later change event. Turning it off removes the shared static handler.
        /// </summary>
        private static void OnIsLoadingPropertyChanged(DependencyObject d, DependencyPropertyChangedEventArgs e)
        {
            var element = d as Image;
            if (element != null)
            {
                if ((bool)e.NewValue)
                {
                    element.DataContextChanged += element_DataContextChanged;
                    // The list test matches only an actual List<Object>: generic types are
                    // invariant, so a List<IPageInfo> fails this check.
                    if (element.DataContext is IPageInfo || ((element.DataContext is List<Object>) && (element.DataContext as List<Object>).Any(o => o is IPageInfo)))
                    {
                        Load(element);
                    }
                }
                else
                {
                    element.DataContextChanged -= element_DataContextChanged;
                }
            }
        }

        /// <summary>
        /// Repeats the same DataContext test on every change; a new DataContext that fails it
        /// queues nothing.
        /// </summary>
        private static void element_DataContextChanged(object sender, DependencyPropertyChangedEventArgs e)
        {
            var imageElement = sender as Image;
            if (imageElement != null)
            {
                if (imageElement.DataContext is IPageInfo || ((imageElement.DataContext is List<Object>) && (imageElement.DataContext as List<Object>).Any(o => o is IPageInfo)))
                {
                    Load(imageElement);
                }
            }
        }

        /// <summary>
        /// Resolves the page, gathers its file details and a target size, and hands the request,
        /// which carries the Image, to the shared ThumbnailLoader queue.
        /// </summary>
        private static void Load(Image imageElement)
        {

            var page = imageElement.DataContext as IPageInfo;
            // If the DataContext is a list, the thumbnail is of the first page info in it.
            if (page == null)
            {
                if (imageElement.DataContext is List<Object>)
                {
                    // Get the first page info in the list
                    page = (imageElement.DataContext as List<Object>).FirstOrDefault(o => o is IPageInfo) as IPageInfo ;
                }
            }

            if (page != null)
            {
                // A null image filename skips the page entirely. An empty one continues, and with
                // a non-empty text filename the request is marked as a text page.
                if (page.AbsoluteImageFilename != null)
                {
                    var filepath = page.AbsoluteImageFilename;
                    var imageIndex = page.ImageFileIndex;
                    var isPdfPage = page.IsPDF;
                    var isTextPage = string.IsNullOrEmpty(filepath) && !string.IsNullOrEmpty(page.AbsoluteTextFilename);
                    var isEncryptedDocument = page.OwnerDocument.IsProtectedDocument;
                    var request = ThumbnailLoader.Instance.CreateRequest(filepath, imageIndex, isPdfPage, isTextPage, isEncryptedDocument, imageElement);
                    // Each axis falls through four sources on its own: observed size, then
                    // ActualWidth/ActualHeight, then DesiredSize, then 150. For example, observed
                    // width 0, actual 0 and desired 96 gives 96, and all zero gives 150.
                    var width = (double)imageElement.GetValue(ControlSizeObserver.ObservedWidthProperty);
                    var height = (double)imageElement.GetValue(ControlSizeObserver.ObservedHeightProperty);
                    if (width == 0)
                    {
                        width = imageElement.ActualWidth;
                    }
                    if (height == 0)
                    {
                        height = imageElement.ActualHeight;
                    }
                    if (width == 0)
                    {
                        width = imageElement.DesiredSize.Width;
                    }
                    if (height == 0)
                    {
                        height = imageElement.DesiredSize.Height;
                    }
                    if (width == 0)
                    {
                        width = 150;
                    }
                    if (height == 0)
                    {
                        height = 150;
                    }
                    // The cast truncates fractions, so a width of 120.7 becomes 120.
                    request.ThumbnailWidth = (int)width;
                    request.ThumbnailHeight = (int)height;
                    ThumbnailLoader.Instance.EnqueueRequest(request);
                }
            }
        }
    }
}
