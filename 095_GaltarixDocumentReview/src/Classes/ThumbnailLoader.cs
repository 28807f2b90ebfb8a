using System;
using System.Collections.Generic;
using System.Collections.ObjectModel;
using System.Linq;
using System.Reflection;
using System.Security.Principal;
using System.Threading;
using System.Windows.Forms;
using Galtarix.DocumentReview.Interfaces;

namespace Galtarix.DocumentReview.Classes
{
    /// <summary>
    /// A tool for loading thumbnails, in either the background or the foreground.
    /// </summary>
    public class ThumbnailLoader
    {
        /// <summary>
        /// The complete set of nodes, including any not currently loaded.
        /// </summary>
        public List<DocReviewNode> AllDocumentNodes { get; set; }
        /// <summary>
        /// The node we are currently operating on.
        /// </summary>
        public DocReviewNode CurrentNode { get; set; }
        /// <summary>
        /// The nodes which are currently visible on the screen.
        /// </summary>
        public List<DocReviewNode> CurrentlyVisibleNodes { get; set; }
        /// <summary>
        /// A flag set if anyone requests that we cancel. The worker thread should look for it at regular intervals.
        /// </summary>
        public bool CancelRequested { get; set; }
        /// <summary>
        /// A flag set if anyone requesrs an immediate cache refresh.
        /// </summary>
        public bool RefreshRequested { get; set; }

        /// <summary>
        /// A boolean indicating whether the worker thread was asked to cancel or not.
        /// </summary>
        public bool HasBeenCancelled { get { return _cancelled; } }

        /// <summary>
        /// True while the worker thread is still working.
        /// </summary>
        public bool IsWorking { get { return _isWorking; } }

        private bool _isWorking;
        private bool _cancelled;

        /// <summary>
        /// Create a thumbnail loader.
        /// </summary>
        /// <param name="allNodes">INodes to load, i.e. the whole document set.</param>
        public ThumbnailLoader(ObservableCollection<INode> allNodes)
        {
            // Only DocReviewNode entries are kept; any other INode in the collection never gets
            // thumbnails loaded.
            AllDocumentNodes = allNodes.Where(node => node is DocReviewNode).ToList().ConvertAll<DocReviewNode>(node => node as DocReviewNode);
            CurrentlyVisibleNodes = new List<DocReviewNode>();

            _cancelled = false;
            _isWorking = false;

        }

        /// <summary>
        /// Loads one node only; a node that is not a DocReviewNode leaves CurrentNode null, and the
        /// worker then completes without loading.
        /// </summary>
        public ThumbnailLoader(INode currentNode)
        {
            CurrentNode = currentNode as DocReviewNode;
            CurrentlyVisibleNodes = new List<DocReviewNode>();

            _cancelled = false;
            _isWorking = false;
        }

        /// <summary>
        /// Worker thread, in the background, loads as many thumbnails as possible.
        /// </summary>
        /// <param name="threadParameter">Thread parameter.</param>
        private void ThumbnailLoaderWorkerThread(object threadParameter)
        {
            if (threadParameter == null)
            {
                throw new ArgumentNullException("threadParameter",
                                                MethodBase.GetCurrentMethod().Name);
            }

            // The same parameter type is built by StartAsync and StartSync; any other type ends
            // the thread with an exception.
            ThumbnailsLoaderThreadParameter loaderParameter = threadParameter as ThumbnailsLoaderThreadParameter;

            if (loaderParameter == null)
            {
                throw new Exception(
                    string.Format(
                        "Parameter for the thread '{0}' does not match the expected type: {1}. Found:{2}.",
                        MethodBase.GetCurrentMethod().Name, typeof (ThumbnailsLoaderThreadParameter),
                        threadParameter.GetType()));
            }

            //Impersonation - so that we won't fall back on the admin's privileges for loading image.
            WindowsIdentity parentWindowsIdentity = loaderParameter.ParentWindowsIdentity;
            // The impersonation must be undone on this thread, so every exit path below goes
            // through the finally block.
            WindowsImpersonationContext currentImpersonationContext = parentWindowsIdentity.Impersonate();
            try
            {

                // allocate local vars, might as well. We'll want to access them lots.
                List<DocReviewNode> nodesToLoad = loaderParameter.AllNodes;
                // This is the same list instance as CurrentlyVisibleNodes, so the UI can change it
                // while this loop runs; reads are done under its lock.
                List<DocReviewNode> visibleNodes = loaderParameter.VisibleNodes;
                bool visible = false;
                bool refreshing = false;

                //Give the UI a moment to build up a bit before I next hit it.
                Thread.Sleep(600);

                // Semi-busy loop, until told to stop or we've checked all the nodes.
                while (nodesToLoad.Count > 0)
                {
                    // Cancellation is only seen between nodes, so a node already being reloaded
                    // finishes first.
                    if (CancelRequested)
                    {
                        _cancelled = true;
                        break;
                    }
                    DocReviewNode nodeToLoad;
                    lock (nodesToLoad)
                    {
                        // A null result means no node could be picked, which ends the loop even if
                        // nodes remain.
                        nodeToLoad = NextToLoad(nodesToLoad, visibleNodes);
                    }

                    if (nodeToLoad == null)
                    {
                        break;
                    }

                    // Nodes are removed from nodesToLoad inside ReloadNode; if a refresh is
                    // requested the node stays in the list and is picked again later.
                    refreshing = ReloadNode(nodeToLoad, nodesToLoad, visibleNodes, refreshing, visible);


                }

                // Complete runs before Undo, so IsWorking can turn false while impersonation is
                // still active.
                Complete();
            }
            finally
            {
                currentImpersonationContext.Undo();
                currentImpersonationContext.Dispose();
                parentWindowsIdentity.Dispose();
            }
        }

        /// <summary>
        /// Worker thread, in the background, loads the thumbnails of the current node.
        /// </summary>
        /// <param name="threadParameter">Thread parameter.</param>
        private void ThumbnailLoaderWorkerThreadCurrentNode(object threadParameter)
        {
            if (threadParameter == null)
            {
                throw new ArgumentNullException("threadParameter",
                                                MethodBase.GetCurrentMethod().Name);
            }

            ThumbnailsLoaderThreadParameterCurrentNode loaderParameter = threadParameter as ThumbnailsLoaderThreadParameterCurrentNode;

            if (loaderParameter == null)
            {
                throw new Exception(
                    string.Format(
                        "Parameter for the thread '{0}' does not match the expected type: {1}. Found:{2}.",
                        MethodBase.GetCurrentMethod().Name, typeof(ThumbnailsLoaderThreadParameterCurrentNode),
                        threadParameter.GetType()));
            }

            DocReviewNode node = loaderParameter.CurrentNode;

            //Impersonation - so that we won't fall back on the admin's privileges for loading image.
            WindowsIdentity parentWindowsIdentity = loaderParameter.ParentWindowsIdentity;
            WindowsImpersonationContext currentImpersonationContext = parentWindowsIdentity.Impersonate();
            try
            {

                // allocate local vars, might as well. We'll want to access them lots.
                bool visible = true;
                bool refreshing = false;

                //Give the UI a moment to build up a bit before I next hit it.
                Thread.Sleep(600);

                // Cancellation is only checked once here; after the loop starts, only a refresh
                // request can stop it early.
                if (CancelRequested)
                {
                    _cancelled = true;
                    Complete();
                    return;
                }

                if (node == null)
                {
                    Complete();
                    return;
                }

                // The node stays locked for the whole load, so ReloadNode on another thread waits
                // on this node.
                lock (node)
                {
                    for (int i = 0; i < node.ImageList.Items.Count; i++)
                    {
                        // A refresh request is consumed by clearing the flag, so only one loop
                        // sees it.
                        refreshing = RefreshRequested;
                        if (refreshing)
                        {
                            RefreshRequested = false;
                            break;
                        }

                        DocReviewImage image = null;
                        lock (node.ImageList.Items)
                        {
                            // Items may shrink between the bound check of the for loop and here,
                            // so the count is checked again under the lock.
                            if (node.ImageList.Items.Count > i)
                            {
                                image = node.ImageList.Items[i] as DocReviewImage;
                            }
                        }

                        if (image != null && !image.IsThumbLoaded)
                        {
                            image.Reload();

                            // The node is refreshed on screen only at indices 0, 1, 2, 4, 8, 16
                            // and so on, and not at the last item, so a 20 page document is
                            // redrawn after pages 0, 1, 2, 4, 8 and 16, and then once after the
                            // loop.
                            if (visible && node.IsExpanded && ((i & (i - 1)) == 0) && i < (node.ImageList.Items.Count - 1))
                            {
                                RefreshNodeOnScreen(node);
                            }
                        }
                    }
                    // AllImagesLoaded is set only when the loop was not interrupted by a refresh,
                    // so a partly loaded node is loaded again next time.
                    if (!refreshing)
                    {
                        lock (node)
                        {
                            node.AllImagesLoaded = true;
                        }
                    }
                    RefreshNodeOnScreen(node);
                    Complete();
                }
            }
            finally
            {
                currentImpersonationContext.Undo();
                currentImpersonationContext.Dispose();
                parentWindowsIdentity.Dispose();
            }

        }

        /// <summary>
        /// Loads every missing thumbnail of one node and returns true if a refresh request stopped
        /// the loop; the isVisible argument passed in is always overwritten.
        /// </summary>
        private bool ReloadNode(DocReviewNode node, List<DocReviewNode> allNodes, List<DocReviewNode> visNodes,
                               bool isRefreshRequested, bool isVisible)
        {
            lock (node)
            {
                // A node that is already fully loaded is removed, but its images are still checked
                // below; each image is skipped once its thumbnail is loaded.
                if (node.AllImagesLoaded)
                {
                    lock (allNodes)
                    {
                        allNodes.Remove(node);
                    }
                }
            }

            lock (visNodes)
            {
                isVisible = visNodes.IndexOf(node) != -1;
            }

            for (int i = 0; i < node.ImageList.Items.Count; i++)
            {
                isRefreshRequested = RefreshRequested;
                if (isRefreshRequested)
                {
                    RefreshRequested = false;
                    break;
                }

                DocReviewImage image = null;
                lock (node.ImageList.Items)
                {
                    if (node.ImageList.Items.Count > i)
                    {
                        image = node.ImageList.Items[i] as DocReviewImage;
                    }
                }
                if (image != null && !image.IsThumbLoaded)
                {
                    image.Reload();

                    // Same power of two rule as for the current node: indices 0, 1, 2, 4, 8 and so
                    // on, except the last item.
                    if (isVisible && node.IsExpanded && ((i & (i - 1)) == 0) && i < (node.ImageList.Items.Count - 1))
                    {
                        RefreshNodeOnScreen(node);
                    }
                }


            }
            // If a refresh interrupted the loop, the node stays in allNodes so it can be picked
            // again with fresh priorities.
            if (!isRefreshRequested)
            {
                lock (allNodes)
                {
                    allNodes.Remove(node);
                }
                lock (node)
                {
                    node.AllImagesLoaded = true;
                }
            }
            RefreshNodeOnScreen(node);

            return isRefreshRequested;
        }

        private delegate void Refresher();

        private void RefreshNodeOnScreen(DocReviewNode node)
        {
            // Items.Refresh must run on the node's dispatcher thread; from the worker it is
            // marshalled synchronously at Render priority, so the worker waits for the redraw.
            if (node.Dispatcher.CheckAccess())
            {
                node.ImageList.Items.Refresh();
            }
            else
            {
                Refresher refresher = node.ImageList.Items.Refresh;

                node.Dispatcher.Invoke(refresher, System.Windows.Threading.DispatcherPriority.Render);

            }
        }


        /// <summary>
        /// Start loading, in the background. Return immediately.
        /// </summary>
        public void StartAsync()
        {
            // The check and the set of _isWorking are not one atomic step, so two starts from
            // different threads can both pass.
            if (_isWorking)
            {
                throw new InvalidOperationException("Already running: please stop first");
            }

            // CancelRequested is not reset here, so after a stop it must be cleared before a new
            // start or the worker ends at once.
            _cancelled = false;
            _isWorking = true;

            Thread worker = new Thread(ThumbnailLoaderWorkerThread) { Name = "DocReview_ThumbnailLoader_Thread" };

            // STA is set because the worker creates and reloads image objects that may need a
            // single threaded apartment.
            worker.SetApartmentState(ApartmentState.STA);
            ThumbnailsLoaderThreadParameter parameter = new ThumbnailsLoaderThreadParameter
            {
                AllNodes = AllDocumentNodes,
                VisibleNodes = CurrentlyVisibleNodes,
                ParentWindowsIdentity = WindowsIdentity.GetCurrent()
            };
            worker.Start(parameter);

            //return immediately
        }

        public void StartAsyncCurrentNode()
        {
            if (_isWorking)
            {
                throw new InvalidOperationException("Already running: please stop first");
            }

            _cancelled = false;
            _isWorking = true;

            Thread worker = new Thread(ThumbnailLoaderWorkerThreadCurrentNode) { Name = "DocReview_ThumbnailLoader_Thread" };

            worker.SetApartmentState(ApartmentState.STA);
            ThumbnailsLoaderThreadParameterCurrentNode parameter = new ThumbnailsLoaderThreadParameterCurrentNode
            {
                CurrentNode = CurrentNode,
                VisibleNodes = CurrentlyVisibleNodes,
                ParentWindowsIdentity = WindowsIdentity.GetCurrent()
            };
            worker.Start(parameter);

            //return immediately
        }

        /// <summary>
        /// Start loading, and return only when complete. Usually, only used for testing.
        /// </summary>
        public void StartSync()
        {
            if (_isWorking)
            {
                throw new InvalidOperationException("Already running: please stop first");
            }

            _cancelled = false;
            _isWorking = true;

            Thread worker = new Thread(ThumbnailLoaderWorkerThread) { Name = "DocReview_ThumbnailLoader_Thread" };

            worker.SetApartmentState(ApartmentState.STA);
            ThumbnailsLoaderThreadParameter parameter = new ThumbnailsLoaderThreadParameter
            {
                AllNodes = AllDocumentNodes,
                VisibleNodes = CurrentlyVisibleNodes,
                ParentWindowsIdentity = WindowsIdentity.GetCurrent()
            };
            worker.Start(parameter);

            // join--wait for the worker
            worker.Join();
        }

        /// <summary>
        /// Stop loading thumbnails, calling DoEvents() in between. For WinForms.
        /// </summary>
        public void StopWait()
        {
            //ask
            CancelRequested = true;

            //Force a WinForms wait loop, waiting for the worker thread to stop.
            while (_isWorking)
            {
                // This pumps WinForms messages so the worker's synchronous dispatcher Invoke can
                // finish; blocking here without pumping could deadlock.
                Application.DoEvents();
            }
        }

        /// <summary>
        /// Stop loading thumbnails, return immediately.
        /// </summary>
        public void StopAsync()
        {
            //Just ask.
            CancelRequested = true;
        }

        /// <summary>
        /// Works completed, either due to being asked to stop or just due to running out of things to load.
        /// </summary>
        private void Complete()
        {
            // This is the only place that clears _isWorking, so a worker that throws leaves
            // IsWorking true and blocks StopWait and any new start.
            _isWorking = false;
        }

        /// <summary>
        /// Find the next thumbnail to cache.
        /// </summary>
        /// <param name="nodeList">All node list.</param>
        /// <param name="visNodes">All visible nodes list.</param>
        /// <returns>A decent node to cache.</returns>
        private DocReviewNode NextToLoad(List<DocReviewNode> nodeList, List<DocReviewNode> visNodes)
        {
            // return a selected node (if any), else the topmost one in the list, or failing that the topmost node on the display, or failing that the topmost node.

            int nodeIndex = -1;
            bool anyExpanded = false;
            List<DocReviewNode> localNodeList;

            lock (nodeList)
            {
                // A snapshot is taken so indices stay stable while the worker removes nodes from
                // the shared list.
                localNodeList = nodeList.ToList<DocReviewNode>();
            }

            // if the list is empty, we don't get to pick any nodes--so we'll tell the caller not to bother trying.
            if (localNodeList.Count == 0)
            {
                return null;
            }

            lock (visNodes)
            {

                // first look for the selected node in the nodelist
                foreach (DocReviewNode node in visNodes)
                {
                    if (node.IsSelected)
                    {
                        int index = localNodeList.IndexOf(node);
                        // A selected node is only taken if it is still unloaded and expanded.
                        if (index != -1 && node.IsExpanded)
                        {
                            return node;
                        }
                    }
                }

                // ok, we didn't find the selected node. Let's see if there are any visible nodes.
                if (visNodes.Count > 0)
                {

                    // just find the first ndoe amongst the visible ones which is in the node list too.
                    foreach (DocReviewNode node in visNodes)
                    {
                        int index = localNodeList.IndexOf(node);

                        // The first visible node still to load wins if it is expanded; otherwise
                        // its index becomes the place where the forward search for an expanded
                        // node starts.
                        if (index != -1 && node.IsExpanded)
                        {
                            return node;
                        }

                        if (index != -1)
                        {
                            nodeIndex = index;
                            break;
                        }
                    }
                }
                else
                {
                    // there are no visible nodes. Grab the top one in the list.
                    nodeIndex = 0;
                }
            }

            if (nodeIndex == -1)
            {
                // If we were not able to determine an appropriate node, grab the node after the last one that's visible.
                int last = -1;
                // visNodes is read here under its lock, so it cannot change between the count and
                // the index.
                lock (visNodes)
                if (visNodes.Count > 0)
                {
                    // This picks the first unloaded node whose GlobalIndex is past the last
                    // visible node, so loading carries on below the visible area.
                    DocReviewNode node = localNodeList.FirstOrDefault(o => o.XDocInfo.GlobalIndex > visNodes[visNodes.Count - 1].GlobalIndex);
                    if(node != null)
                        last = localNodeList.IndexOf(node);
                }

                nodeIndex = last != -1 ? last : 0;              
            }

            int nodeToProcess = nodeIndex;
            // An expanded node is searched from nodeIndex to the end first and then from the start
            // up to nodeIndex; if no node is expanded, the node at nodeIndex is returned.
            for (int i = nodeIndex; i < localNodeList.Count; i++)
            {
                if (localNodeList[i].IsExpanded)
                {
                    nodeToProcess = i;
                    anyExpanded = true;
                    break;
                }
            }
            if (anyExpanded)
            {
                return localNodeList[nodeToProcess];
            }
            for (int i = 0; i < nodeIndex; i++)
            {
                if (localNodeList[i].IsExpanded)
                {
                    nodeToProcess = i;
                    break;
                }
            }
            return localNodeList[nodeToProcess];
        }

    }
}
