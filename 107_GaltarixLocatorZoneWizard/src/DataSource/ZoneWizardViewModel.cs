/*
 * Keeps one list of all zones and a per-page subset, around a single undo stack that the
 * interactions share. Margin, detection and accept commands get the zones and margins through
 * lambdas, so they read the current values when they run. Detection is created with AddZones and
 * the page commands with ShowPage. The constructor adds the existing zones first, then shows the
 * start page. ShowPage sets the index, image and resolution, rebuilds PageZones from Zones, and
 * then runs detection for that page.
 */
using System;
using System.Collections.Generic;
using System.Collections.ObjectModel;
using System.Linq;
using System.Windows.Input;
using System.Windows.Media;
using Galtarix.Locator.Viewer;
using Galtarix.Locator.ZoneWizard.Interactions;
using Galtarix.Locator.ZoneWizard.Interfaces;
using Galtarix.Shared.WPF;

namespace Galtarix.Locator.ZoneWizard.DataSource
{
    /// <summary>
    /// The zone wizard's view model: it shows the reference document page by page with the existing zones (accepted)
    /// and the zones detected on the page, and hands the zones that the user accepts to the zone creator.
    /// </summary>
    public class ZoneWizardViewModel : Notifier, IClosableControl, IPageViewerViewModel
    {
        /// <summary>
        /// The same instance goes to detection, accept, hide, zone selection, undo and redo, so
        /// they all work on one history.
        /// </summary>
        private readonly IUndo _undoStack = new UndoStack();

        public ZoneWizardViewModel(IZoneWizardDataSource dataSource, IZoneCreator zoneCreator, Action<int> helpAction)
        {
            var document = dataSource.ReferenceDocument;
            // Created before the commands, whose lambdas read these getter-only properties when
            // the commands execute, not when they are built.
            Zones = new List<Zone>();
            PageZones = new ObservableCollection<Zone>();
            TextZoneMargin = new Margin();
            OmrZoneMargin = new Margin();

            // The empty action drops what the margin command yields. Both margin commands are also
            // handed to DetectZonesCommand below.
            ApplyTextZoneMargin = CommandFactory.Create(new ApplyMarginInteraction(document, ZoneType.Text, () => Zones, () => TextZoneMargin), pageIndex => { });
            ApplyOmrZoneMargin = CommandFactory.Create(new ApplyMarginInteraction(document, ZoneType.Omr, () => Zones, () => OmrZoneMargin), pageIndex => { });
            // DetectZonesCommand receives the current page zones, the detection command built with
            // AddZones, and both margin commands.
            DetectZones = new DetectZonesCommand(() => PageZones, CommandFactory.Create(new DetectZonesInteraction(dataSource, () => Zones, _undoStack), AddZones), ApplyTextZoneMargin, ApplyOmrZoneMargin);
            AcceptSelectedZones = CommandFactory.Create(new AcceptSelectedZonesInteraction(() => PageZones, _undoStack), zoneCreator.AddNewZones);
            HideSelectedZones = CommandFactory.Create(new HideSelectedZonesInteraction(() => PageZones, _undoStack));
            Undo = CommandFactory.Create(new UndoInteraction(_undoStack));
            Redo = CommandFactory.Create(new RedoInteraction(_undoStack));
            NextPage = CommandFactory.Create(new NextPageInteraction(document), ShowPage);
            PreviousPage = CommandFactory.Create(new PreviousPageInteraction(document), ShowPage);
            Help = CommandFactory.Create(new HelpInteraction(helpAction));
            Close = CommandFactory.Create(new CloseInteraction(this));
            ZoneSelected = new ZoneSelectedEventHandler(_undoStack);

            // Existing zones go in before the first page is shown, so the first refresh in
            // ShowPage already lists them.
            AddZones(new AddExistingZonesInteraction(dataSource).Call());
            var startInfo = new StartZoneViewerInteraction(document).Call();
            // Set once here; the property has no setter beyond the constructor.
            PageCount = startInfo.PageCount;
            ShowPage(startInfo.PageInfo);
        }

        /// <summary>All zones of the wizard: the existing ones and those detected so far, on every page.</summary>
        public List<Zone> Zones { get; }

        /// <summary>The zones of the page shown.</summary>
        public ObservableCollection<Zone> PageZones { get; }

        public Margin TextZoneMargin { get; }

        public Margin OmrZoneMargin { get; }

        public int PageCount { get; }

        public int PageIndex
        {
            get { return GetValue(() => PageIndex); }
            private set { SetValue(() => PageIndex, value); }
        }

        public Resolution Resolution
        {
            get { return GetValue(() => Resolution); }
            private set { SetValue(() => Resolution, value); }
        }

        public ImageSource PageImage
        {
            get { return GetValue(() => PageImage); }
            set { SetValue(() => PageImage, value); }
        }

        public bool IsReadyToClose
        {
            get { return GetValue(() => IsReadyToClose); }
            set { SetValue(() => IsReadyToClose, value); }
        }

        public ICommand DetectZones { get; }

        public ICommand ApplyTextZoneMargin { get; }

        public ICommand ApplyOmrZoneMargin { get; }

        public ICommand AcceptSelectedZones { get; }

        public ICommand HideSelectedZones { get; }

        public ICommand Undo { get; }

        public ICommand Redo { get; }

        public ICommand NextPage { get; }

        public ICommand PreviousPage { get; }

        public ICommand Help { get; }

        public ICommand Close { get; }

        public ICommand ZoneSelected { get; }

        /// <summary>
        /// Shows a page with its zones; zones are detected on a page when it is first shown.
        /// </summary>
        private void ShowPage(PageInfo pageInfo)
        {
            PageIndex = pageInfo.PageIndex;
            PageImage = pageInfo.Image;
            Resolution = pageInfo.Resolution;
            RefreshPageZones();
            // Runs after the refresh so that PageZones already holds the page's zones. The
            // argument is the PageIndex that was just set.
            DetectZones.Execute(PageIndex);
        }

        private void AddZones(IEnumerable<Zone> zones)
        {
            // Contains uses Zone's equality, so a zone already in Zones is not added again.
            Zones.AddRange(zones.Where(zone => !Zones.Contains(zone)));
            RefreshPageZones();
        }

        private void RefreshPageZones()
        {
            PageZones.Clear();
            // PageZones is cleared and refilled, not replaced, so bound views keep the same
            // collection and get a reset followed by one add per zone.
            foreach (var zone in Zones.Where(zone => zone.PageIndex == PageIndex))
            {
                PageZones.Add(zone);
            }
        }
    }
}
