using Galtarix.Cascade.Image;
using Galtarix.Cascade.Image.PDFDocument;
using System;
using System.Collections.Concurrent;
using System.Collections.Generic;
using System.Runtime.ExceptionServices;
using System.Runtime.InteropServices;
using System.Security;
using System.Threading;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Interop;
using System.Windows.Media;
using System.Windows.Media.Animation;
using System.Windows.Media.Imaging;
using System.Windows.Threading;

namespace Galtarix.Shared.WPF.Classes
{
    /// <summary>
    /// Singleton that loads thumbnails on one background STA thread, placing a loading animation, a
    /// placeholder or an error image on the target Image control.
    /// </summary>
    public class ThumbnailLoader
    {
        // keep track of threads
        private readonly string _classThreadKey = string.Concat(typeof(ThumbnailLoader).Name, "/", Thread.CurrentThread.ManagedThreadId);
        /// <summary>
        /// Results are cached by request hash in weak references, so a thumbnail lives only while
        /// some Image still holds it.
        /// </summary>
        private Thread _loadingThread;

        private Dictionary<int, WeakReference> _cache;
        /// <summary>
        /// A stack, so the most recently enqueued request is served first.
        /// </summary>
        private Stack<IImageRequest> _requests;

        /// <summary>
        /// This object is locked whenever an image is loaded and unlocked when the loading is done
        /// </summary>
        private object _operationInProgressLock = new object();
        private string _currentFilename;

        /// <summary>
        /// Number of current locks on the loader
        /// </summary>
        private int _lockCount;

        /// <summary>
        /// The loading animation
        /// </summary>
        private readonly ObjectAnimationUsingKeyFrames _loadingAnimation;

        /// <summary>
        /// Image that indicates Text lines
        /// </summary>
        private readonly BitmapImage _textImage;

        /// <summary>
        /// Out image we set if loading fails resp.
        /// </summary>
        private readonly BitmapImage _errorImage;

        private readonly BitmapImage _protectedDocPreviewThumbnail;

        /// <summary>
        /// Gets or sets whether the loading thread should stop
        /// </summary>
        public bool ShouldCancel { get; set; }

        /// <summary>
        /// Gets whether the loader is currently locked
        /// </summary>
        public bool IsLocked
        {
            get
            {
                return _lockCount > 0;
            }
        }

        #region Singleton

        public static ThumbnailLoader Instance
        {
            get
            {
                // The first access builds the loader, which starts the loading thread at once.
                try
                {
                    return Singleton.Object;
                }
                catch (Exception)
                {
                    throw;
                }
            }
        }

        /// <summary>
        /// Nested class holding the static instance of the singleton.
        /// </summary>
        private static class Singleton
        {
            /// <summary>
            /// The static singleton instance.
            /// </summary>
            internal static readonly ThumbnailLoader Object;

            /// <summary>
            /// Construct the singleton's static instance.
            /// </summary>
            static Singleton()
            {
                Object = new ThumbnailLoader();
            }
        }

        #endregion

        #region Constructor

        /// <summary>
        /// Private constructor preventing object to be instantiated from outer classes
        /// </summary>
        /// <remarks>
        /// Implements singleton pattern
        /// </remarks>
        private ThumbnailLoader()
        {
            // If an image resource fails to load, the remaining fields stay null and the loader
            // still starts.
            try
            {
                // create ani
                _loadingAnimation = CreateLoadingAnimation();

                _textImage = CreateBitmapImageWithUri("pack://application:,,,/Galtarix.Shared.WPF;component/Images/DefaultThumbnailTxt.png");
                _errorImage = CreateBitmapImageWithUri("pack://application:,,,/Galtarix.Shared.WPF;component/Images/document-missing.png");
                _protectedDocPreviewThumbnail = CreateBitmapImageWithUri("pack://application:,,,/Galtarix.Shared.WPF;component/Images/protectedFileThumbnail.png");
            }
            catch (Exception)
            {
                // not logging due to there may be instances of thumbnail loader class where logger is not available
            }

            _requests = new Stack<IImageRequest>();
            _cache = new Dictionary<int, WeakReference>();

            Start();
        }

        private static BitmapImage CreateBitmapImageWithUri(string uri)
        {
            BitmapImage errorImg = new BitmapImage();
            errorImg.BeginInit();
            errorImg.UriSource = new Uri(uri, UriKind.RelativeOrAbsolute);
            errorImg.CacheOption = BitmapCacheOption.OnLoad;
            errorImg.EndInit();
            // Frozen so the image can be created on one thread and assigned to controls on any
            // dispatcher.
            errorImg.Freeze();
            return errorImg;
        }

        #endregion

        private ObjectAnimationUsingKeyFrames CreateLoadingAnimation()
        {
            try
            {
                ObjectAnimationUsingKeyFrames animation = new ObjectAnimationUsingKeyFrames();
                animation.Duration = TimeSpan.FromSeconds(0.66);
                animation.RepeatBehavior = RepeatBehavior.Forever;

                BitmapImage bitmap1 = new BitmapImage();
                bitmap1.BeginInit();
                bitmap1.UriSource = new Uri("pack://application:,,,/Galtarix.Shared.WPF;component/Images/DefaultThumbnailLoading.png", UriKind.RelativeOrAbsolute);
                bitmap1.CacheOption = BitmapCacheOption.OnLoad;
                bitmap1.EndInit();

                BitmapImage bitmap2 = new BitmapImage();
                bitmap2.BeginInit();
                bitmap2.UriSource = new Uri("pack://application:,,,/Galtarix.Shared.WPF;component/Images/DefaultThumbnailLoading2.png", UriKind.RelativeOrAbsolute);
                bitmap2.CacheOption = BitmapCacheOption.OnLoad;
                bitmap2.EndInit();

                BitmapImage bitmap3 = new BitmapImage();
                bitmap3.BeginInit();
                bitmap3.UriSource = new Uri("pack://application:,,,/Galtarix.Shared.WPF;component/Images/DefaultThumbnailLoading3.png", UriKind.RelativeOrAbsolute);
                bitmap3.CacheOption = BitmapCacheOption.OnLoad;
                bitmap3.EndInit();

                // Three frames within 0.66 s cycle the loading placeholder; KeyTime percent is a
                // fraction from 0 to 1.
                animation.KeyFrames.Add(new DiscreteObjectKeyFrame { Value = bitmap1, KeyTime = KeyTime.FromPercent(0) });
                animation.KeyFrames.Add(new DiscreteObjectKeyFrame { Value = bitmap2, KeyTime = KeyTime.FromPercent(0.33) });
                animation.KeyFrames.Add(new DiscreteObjectKeyFrame { Value = bitmap3, KeyTime = KeyTime.FromPercent(0.66) });

                // Frozen so one animation instance can be shared by Image controls on any thread.
                animation.Freeze();
                return animation;
            }
            catch (Exception)
            {
                throw;
            }
        }

        /// <summary>
        /// Gets the a hash code for a specified image request
        /// </summary>
        /// <param name="request">The image request</param>
        /// <returns>A string representing the hash</returns>
        private int GetHash(IImageRequest request)
        {
            try
            {
                // create hash
                string hashString = string.Format("{0}#{1}#{2}#{3}",
                    request.IndexInFile, request.ThumbnailWidth, request.ThumbnailHeight, request.Filename);

                // string.GetHashCode can collide, and a colliding key returns the other request's
                // bitmap.
                return hashString.GetHashCode();
            }
            catch (Exception)
            {
                return 0;                
            }
        }

        /// <summary>
        /// Gets a bitmap from cache
        /// </summary>
        /// <param name="cacheKey">The cache key to use for cache entry</param>
        /// <returns>The <see cref="BitmapSource"/> of the image if in cache. Otherwise <code>null</code></returns>
        private BitmapSource GetBitmapSourceFromCache(int cacheKey)
        {
            try
            {
                lock (_cache)
                {
                    if (_cache.ContainsKey(cacheKey))
                    {
                        BitmapSource source = _cache[cacheKey].Target as BitmapSource;

                        // remove from cache if target is not alive any longer
                        if (source == null)
                        {
                            // A dead weak reference is pruned on lookup so the entry is rebuilt.
                            _cache.Remove(cacheKey);
                        }
                        else
                        {
                            return source;
                        }
                    }

                    return null;
                }
            }
            catch (Exception)
            {
                return null;                
            }
        }

        /// <summary>
        /// Fetches the next image request. If no request is available this will return <code>null</code>.
        /// </summary>
        /// <returns>The next <see cref="IImageRequest"/> or <code>null</code> if no request available</returns>
        private IImageRequest Next()
        {
            lock (_requests)
            {
                return _requests.Count > 0 ? _requests.Pop() : null;
            }
        }

        /// <summary>
        /// Adds the given request to the cache
        /// </summary>
        /// <param name="request">The request</param>
        /// <param name="source">The source</param>
        private void AddToCache(IImageRequest request, BitmapSource source)
        {
            try
            {
                lock (_cache)
                {
                    int cacheKey = GetHash(request);
                    WeakReference target = new WeakReference(source);
                    _cache[cacheKey] = target;
                }
            }
            catch (Exception)
            {
            }
        }


        #region Thread handling

        /// <summary>
        /// Main method used for the loading thread
        /// </summary>
        private void LoadingThread()
        {
            try
            {
                while (!ShouldCancel)
                {
                    IImageRequest request = Next();
                    // When idle, the thread polls every 200 ms and prunes dead cache entries
                    // between polls.
                    if (request == null)
                    {
                        // Sleep so to let the otehr threads have some time.
                        Thread.Sleep(200);
                        CleanupCache();
                    }
                    else
                    {
                        // Held for the entire load, so Lock waits for the current image to finish
                        // before returning.
                        lock (_operationInProgressLock)
                        {
                            // this operation is in progress now
                            // thus, all others have to be loaded after this one has finished
                            _currentFilename = request.Filename;

                            try
                            {
                                // actual "work"
                                LoadImage(request);
                            }
                            finally
                            {
                                // no more operation in  progress
                                _currentFilename = null;
                            }
                        }
                    }
                }
            }
            catch (Exception)
            {
            }
        }

        private void CleanupCache()
        {
            lock (_cache)
            {
                List<int> keysToRemove = new List<int>(_cache.Keys);
                foreach (int i in keysToRemove)
                {
                    WeakReference target = _cache[i];
                    if (target == null || !target.IsAlive)
                    {
                        _cache.Remove(i);
                    }
                }
            }
        }
        #endregion

        /// <summary>
        /// Stops the loading of image thumbnails. After this method has been called no more loads are issued.
        /// </summary>
        [HandleProcessCorruptedStateExceptions]
        public void Stop()
        {
            try
            {
                // The exception is swallowed by the catch below, so Stop called while locked does
                // nothing.
                if (IsLocked)
                {
                    throw new InvalidOperationException(
                        "You must unlock the loader in order to stop it, else a dealock can occur.");
                }

                ShouldCancel = true;
                if (_loadingThread != null)
                {
                    // wait until thread is finished
                    _loadingThread.Join();
                    _loadingThread = null;
                }
            }
            catch (Exception)
            {
            }
        }

        /// <summary>
        /// Starts the image loader thread.
        /// </summary>
        public void Start()
        {
            try
            {
                if (IsLocked)
                {
                    throw new InvalidOperationException("You must unlock the loader in order to start it, else a dealock can occur.");
                }

                // be sure to be stopped
                Stop();

                ShouldCancel = false;
            
                // Start discards every pending request.
                _requests.Clear(); // clear previous requests

                // start a new thread
                _loadingThread = new Thread(LoadingThread);
                // STA because the image and PDF libraries are created as COM objects on this
                // thread.
                _loadingThread.SetApartmentState(ApartmentState.STA);
                _loadingThread.IsBackground = true;
                _loadingThread.Priority = ThreadPriority.BelowNormal;
                _loadingThread.DisableComObjectEagerCleanup();
                // The thread name is compared in LoadImage to tell the loader thread from outside
                // callers.
                _loadingThread.Name = _classThreadKey;
                _loadingThread.Start();
            }
            catch (Exception)
            {
            }
        }

        /// <summary>
        /// Locks the loader to be able to safely use it from outer. Only when the lock is held the loader can be used. Everything else causes an exception.
        /// Once the used has finished the work with the loader he <b>has</b> to call <see cref="Unlock"/> with the provided lock object in order to 
        /// avoid locks!
        /// </summary>
        /// <returns>A <see cref="IDisposableLock"/> object that represents the lock. When <see cref="IDisposableLock.Dispose"/> is called or if the thread is terminated the loader is unlocked again. However, the user <b>hase</b> to provide the object when unlocking is intended in order to avoid errors by not released.</returns>
        public IDisposableLock Lock()
        {
            try
            {
                // Constructing the lock takes the monitor on _requests and counts it, so no
                // request can be popped or pushed by others while it is held.
                LockObject lockObject = new LockObject(_requests, _currentFilename, this);

                // freeze the loader until there is no more current operation
                // this prevents data corruption and misbehaviour of the loader since we will let the loader run until
                // the current image went trough the loading process. If we do not wait the data would be corrupted and
                // the wrong image would be loaded.
                // The loader is not forced to stop in order to get allowed to dispose/close it -> avoids deadlocks of the loader thread returning if the loader should be freed by the application. 
                // To force a cancel call the loader shold be canceled (method is public)
                lock (_operationInProgressLock)
                {
                }

                return lockObject;
            }
            catch (Exception)
            {
                return null;
            }
        }

        /// <summary>
        /// Unlocks the loader. This object must adhere the <see cref="IDisposableLock"/> contract, e.g., the object must be provided by the <see cref="Lock"/> method.
        /// </summary>
        /// <param name="locker">The locker to be unlocked</param>
        public void Unlock(IDisposableLock locker)
        {
            try
            {
                locker.Dispose();
            }
            catch (Exception)
            {
            }
        }

        /// <summary>
        /// Creates a request for load operation
        /// </summary>
        /// <param name="filename">Fileame of the image to load from</param>
        /// <param name="indexInFile">Index of the image within the file. Starts with zero</param>
        /// <param name="isPDF">Indicates if the document type is PDF</param>
        /// <param name="isTxt">Indicates if the document type is Text</param>
        /// <param name="forImage">The <see cref="T:System.Windows.Controls.Image"/> to load the image to</param>
        /// <param name="isProtectedDocument">Indicated if the document is protected and we need display dedicated thumbnail for this case.</param>
        /// <returns>An object that represents the request.</returns>
        /// <remarks>This object does only hold a weak reference on the target image so that objects can be destroyed by the GC.</remarks>
        public IImageRequest CreateRequest(string filename, int indexInFile, bool isPDF, bool isTxt, bool isProtectedDocument, Image forImage)
        {
            try
            {
                return new ThumbnailRequest(filename, indexInFile, isPDF, isTxt, isProtectedDocument, forImage);
            }
            catch (Exception)
            {
                return null;
            }
        }

        /// <summary>
        /// Enqueues a new load request into the loader queue.
        /// </summary>
        /// <param name="request">Information about what file, what index and what Image should be updated</param>
        public void EnqueueRequest(IImageRequest request)
        {
            try
            {
                // Enqueue while locked is rejected silently, since the exception is caught below.
                if (IsLocked)
                {
                    throw new InvalidOperationException("You must unlock the loader in order to enqueue, else a dealock can occur.");
                }

                if (_loadingThread == null)
                {
                    Start();
                }

                Image forImage = request.Target.Target as Image;

                // if the target gets not accessible (GC) we can just ignore it
                if (forImage == null)
                {
                    return;
                }
                // The animation starts before the push, so the placeholder is already showing when
                // the loader picks up the request.
                lock (_requests)
                {
                    StartLoadingAnimation(forImage);

                    _requests.Push(request);
                }
            }
            catch (Exception)
            {
            }
        }

        private void StopLoadingAnimation(Image image)
        {
            try
            {
                if (!image.Dispatcher.CheckAccess())
                {
                    // Send priority makes the animation change run ahead of other pending work on
                    // that dispatcher.
                    image.Dispatcher.BeginInvoke((Action)(() =>
                        {
                            // Passing null removes the animation so a later Source assignment
                            // becomes visible.
                            image.BeginAnimation(Image.SourceProperty, null, HandoffBehavior.SnapshotAndReplace);
                        }), DispatcherPriority.Send);
                }
                else
                {
                    image.BeginAnimation(Image.SourceProperty, null, HandoffBehavior.SnapshotAndReplace);
                }
            }
            catch (Exception)
            {
            }
        }

        private void StartLoadingAnimation(Image image)
        {
            try
            {
                if (!image.Dispatcher.CheckAccess())
                {
                    image.Dispatcher.BeginInvoke((Action)(() =>
                        {
                            image.BeginAnimation(Image.SourceProperty, _loadingAnimation,
                                                 HandoffBehavior.SnapshotAndReplace);
                        }), DispatcherPriority.Send);
                }
                else
                {
                    image.BeginAnimation(Image.SourceProperty, _loadingAnimation,
                                         HandoffBehavior.SnapshotAndReplace);
                }
            }
            catch (Exception)
            {
            }
        }

        [HandleProcessCorruptedStateExceptions]
        private static CscPDFDocument GetPdfDocument(IImageRequest request)
        {
            // The PDF document is a COM class created from its CLSID; the caller owns it and must
            // release it.
            CscPDFDocument pdfDocument = (CscPDFDocument)Activator.CreateInstance(Marshal.GetTypeFromCLSID(new Guid("6E2EE094-F0DF-47DB-B43C-C12415BADA02")));
            pdfDocument.Load(request.Filename);
            return pdfDocument;
        }

        [HandleProcessCorruptedStateExceptions]
        private static void ReleasePdfDocument(ICscPDFDocument pdfDocument)
        {
            try
            {
                pdfDocument.Unload();
            }
            catch
            {
                // ignored
            }
            finally
            {
                // Runs even if Unload throws, so the COM reference is always dropped.
                Marshal.ReleaseComObject(pdfDocument);
            }
        }

        /// <summary>
        /// Loads the thumbnail image for a given move request
        /// </summary>
        /// <param name="request">The request</param>
        /// <exception cref="AccessViolationException">Can be thrown if a CAS thread issue has occurred</exception>
        [HandleProcessCorruptedStateExceptions]
        public void LoadImage(IImageRequest request)
        {
            try
            {
                // Outside callers may run a load only while holding a Lock.
                if (Thread.CurrentThread.Name != _classThreadKey && !IsLocked)
                {
                    throw new InvalidOperationException("Calling this method from outside when holding no locks is not allowed. Lock the loader and try again.");
                }

                BitmapSource thumbnail;
                IntPtr hThumbnail = IntPtr.Zero;
                Image wpfImg = request.Target.Target as Image;

                try
                {
                    if (wpfImg != null)
                    {
                        //
                        // PROTECTED DOCUMENT
                        //
                        if (request.IsProtectedDocument)
                        {
                            wpfImg.Dispatcher.BeginInvoke((Action)(() =>
                            {
                                StopLoadingAnimation(wpfImg);
                                wpfImg.Source = _protectedDocPreviewThumbnail;
                            }));

                            return;
                        }
                        //
                        // TEXT DOCUMENT
                        //
                        if (request.IsTXT || string.IsNullOrEmpty(request.Filename))
                        {
                            wpfImg.Dispatcher.BeginInvoke((Action)(() =>
                                {
                                    StopLoadingAnimation(wpfImg);
                                    wpfImg.Source = _textImage;
                                }));

                            return;
                        }

                        // use dimensions provided by caller or fetch from image
                        int maxWidth = 120;
                        int maxHeight = 200;
                        if (request.ThumbnailWidth != 0)
                        {
                            // This cast works only for requests made by CreateRequest; another
                            // IImageRequest implementation throws and gets the error image.
                            maxWidth = ((ThumbnailRequest)request).ThumbnailWidth;
                        }
                        else if ((int)Math.Ceiling(wpfImg.ActualWidth) != 0)
                        {
                            maxWidth = (int)Math.Ceiling(wpfImg.ActualWidth);
                        }

                        if (request.ThumbnailHeight != 0)
                        {
                            maxHeight = request.ThumbnailHeight;
                        }
                        else if ((int)Math.Ceiling(wpfImg.ActualHeight) != 0)
                        {
                            maxHeight = (int)Math.Ceiling(wpfImg.ActualHeight);
                        }

                        // update size of request
                        if (request.ThumbnailWidth == 0)
                        {
                            request.ThumbnailWidth = maxWidth;
                        }
                        if (request.ThumbnailHeight == 0)
                        {
                            request.ThumbnailHeight = maxHeight;
                        }

                        BitmapSource cachedImage = GetBitmapSourceFromCache(GetHash(request));
                        if (cachedImage != null)
                        {
                            wpfImg.Dispatcher.BeginInvoke((Action)(() =>
                                {
                                    StopLoadingAnimation(wpfImg);
                                    wpfImg.Source = cachedImage;
                                }));

                            return;
                        }

                        bool loadSucceeded = false;
                        ICscImage thumbnailImageCsc = null;
                        int attempts = 0;
                        while (!loadSucceeded)
                        {
                            try
                            {
                                if (request.IsPDF)
                                {
                                    // PDFs are rendered on the Image's dispatcher thread instead
                                    // of the loader thread, and the returned method no longer
                                    // holds the in-progress lock.
                                    wpfImg.Dispatcher.BeginInvoke((Action)(() => LoadPdfImage(wpfImg, request, maxWidth, maxHeight)));

                                    return;
                                }
                                
                                thumbnailImageCsc = new CscImageClass();
                                thumbnailImageCsc.LoadAsThumbnail(request.Filename, request.IndexInFile, maxWidth, maxHeight);
                                loadSucceeded = true;
                            }
                            catch (Exception e)
                            {
                                if (thumbnailImageCsc != null)
                                {
                                    Marshal.ReleaseComObject(thumbnailImageCsc);
                                    thumbnailImageCsc = null;
                                }

                                // These two messages are retried up to 10 more times 300 ms apart,
                                // about 3 s in all; any other error goes straight to the error
                                // image.
                                if ((e.Message.ToLowerInvariant().StartsWith("the detected image format is not supported")
                                    || e.Message.ToLowerInvariant().StartsWith("pdf load failed")) && attempts < 10)
                                {
                                    Thread.Sleep(300);
                                    ++attempts;
                                }
                                else
                                {
                                    throw;
                                }
                            }
                        }

                        // CSC raw image to a GDI+ image/HBITMAP
                        try
                        {
                            if (thumbnailImageCsc != null)
                            {
                                hThumbnail = thumbnailImageCsc.GetHbitmap();
                                thumbnail = Imaging.CreateBitmapSourceFromHBitmap(hThumbnail, IntPtr.Zero, Int32Rect.Empty,
                                    BitmapSizeOptions.FromEmptyOptions());
                                // Frozen so the loader thread's bitmap can be used on the UI
                                // thread and shared through the cache.
                                thumbnail.Freeze();


                                AddToCache(request, thumbnail);
                                wpfImg.Dispatcher.BeginInvoke((Action)(() =>
                                {
                                    StopLoadingAnimation(wpfImg);
                                    wpfImg.SetValue(RenderOptions.BitmapScalingModeProperty, BitmapScalingMode.HighQuality);
                                    wpfImg.Source = thumbnail;
                                }));
                            }
                        }
                        // always destroy the handle we created
                        finally
                        {
                            if (thumbnailImageCsc != null)
                            {
                                try
                                {
                                    if (hThumbnail != IntPtr.Zero)
                                    {
                                        thumbnailImageCsc.DeleteHbitmap(hThumbnail);
                                    }
                                }
                                finally
                                {
                                    Marshal.ReleaseComObject(thumbnailImageCsc);
                                }
                            }
                        }
                    }
                }
                catch (Exception e)
                {
                    // Any failure with a live control shows the error image with the message as
                    // tooltip.
                    if (wpfImg != null)
                    {
                        wpfImg.Dispatcher.BeginInvoke((Action)(() =>
                            {
                                StopLoadingAnimation(wpfImg);
                                wpfImg.ToolTip = e.Message;
                                wpfImg.Source = _errorImage;
                            }));
                    }
                    else
                    {
                        // no UI element found? Must be a GC event
                        throw e;
                    }
                }
            }
            catch (Exception)
            {
            }
        }

        /// <summary>
        /// Loads the thumbnail of a PDF page into the given image
        /// </summary>
        /// <param name="wpfImg">The image to show the thumbnail in</param>
        /// <param name="request">The request</param>
        /// <param name="maxWidth">Maximum width of the thumbnail</param>
        /// <param name="maxHeight">Maximum height of the thumbnail</param>
        internal void LoadPdfImage(Image wpfImg, IImageRequest request, int maxWidth, int maxHeight)
        {
            IntPtr hThumbnail = IntPtr.Zero;
            BitmapSource thumbnail;
            ICscImage thumbnailImageCsc = null;

            try
            {
                CscPDFDocument pdfDocument = GetPdfDocument(request);
                try
                {
                    thumbnailImageCsc = (ICscImage)pdfDocument.GetImageAsThumbnail(request.IndexInFile, maxWidth, maxHeight);
                }
                finally
                {
                    // The document is released even if GetImageAsThumbnail throws.
                    ReleasePdfDocument(pdfDocument);
                }

                hThumbnail = thumbnailImageCsc.GetHbitmap();
                thumbnail = Imaging.CreateBitmapSourceFromHBitmap(hThumbnail, IntPtr.Zero, Int32Rect.Empty, BitmapSizeOptions.FromEmptyOptions());
                thumbnail.Freeze();

                AddToCache(request, thumbnail);
                wpfImg.SetValue(RenderOptions.BitmapScalingModeProperty, BitmapScalingMode.HighQuality);

                StopLoadingAnimation(wpfImg);

                wpfImg.Source = thumbnail;
            }
            catch(Exception ex)
            {
                StopLoadingAnimation(wpfImg);
                wpfImg.ToolTip = ex.Message;
                wpfImg.Source = _errorImage;
            }
            finally
            {
                // always destroy the handle we created
                if (thumbnailImageCsc != null)
                {
                    try
                    {
                        if (hThumbnail != IntPtr.Zero)
                            thumbnailImageCsc.DeleteHbitmap(hThumbnail);
                    }
                    finally
                    {
                        Marshal.ReleaseComObject(thumbnailImageCsc);
                    }
                }
            }
        }

        #region Interna

        /// <summary>
        /// Represents a lock on a <see cref="ThumbnailLoader"/>
        /// </summary>
        private class LockObject : IDisposableLock
        {
            private readonly object _lockedObject;

            /// <summary>
            /// The loader that is locked by this ojbect
            /// </summary>
            private ThumbnailLoader _loader;

            /// <summary>
            /// Gets or sets the filename that is currently used by the loader  
            /// </summary>
            public string FilenameInUse { get; set; }
            public bool IsDisposed { get; set; }

            internal LockObject(object lockedObject, string filename, ThumbnailLoader loader)
            {
                // The count goes up before the monitor is taken, so IsLocked is true even while
                // waiting for the stack.
                Interlocked.Increment(ref loader._lockCount);
                Monitor.Enter(lockedObject);
                _lockedObject = lockedObject;
                _loader = loader;
                FilenameInUse = filename;
            }

            public void Dispose()
            {
                // A second Dispose is a no-op, which keeps the monitor and count balanced.
                if (IsDisposed)
                {
                    return;
                }

                IsDisposed = true;
                Monitor.Exit(_lockedObject);
                Interlocked.Decrement(ref _loader._lockCount);
            }
        }

        /// <summary>
        /// Internal implementation of a <see cref="IImageRequest"/>
        /// </summary>
        private class ThumbnailRequest : IImageRequest
        {
            public string Filename { get; private set; }
            public int IndexInFile { get; private set; }
            public bool IsPDF { get; private set; }
            public bool IsTXT { get; private set; }
            public WeakReference Target { get; private set; }
            public int ThumbnailWidth { get; set; }
            public int ThumbnailHeight { get; set; }
            public bool IsProtectedDocument { get; set; }

            public ThumbnailRequest(string filename, int indexInFile, bool isPDF, bool isTxt, bool isProtectedDocument, Image forImage)
            {
                Filename = filename;
                IndexInFile = indexInFile;
                IsPDF = isPDF;
                IsTXT = isTxt;
                IsProtectedDocument = isProtectedDocument;
                // Weak, so a pending request does not keep a discarded Image control alive.
                Target = new WeakReference(forImage);
            }
        }

        #endregion
    }
}
