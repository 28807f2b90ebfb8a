using System;
using System.IO;
using System.Linq;
using Galtarix.Cascade.Project;
using Galtarix.ProjectBuilder.Core.ProjectTree;
using Galtarix.ProjectBuilder.Core.ViewModels.Base.Messaging;
using Galtarix.ProjectBuilder.Core.ViewModels.Project;
using Xunit;

namespace Galtarix.ProjectBuilder.Core.Tests
{
    using Classes = Galtarix.ProjectBuilder.Core.ProjectTree.Classes;
    using Locator = Galtarix.ProjectBuilder.Core.ProjectTree.Locator;

    /// <summary>
    /// Opening a project in the WPF designer (the project that it was started with): the engine
    /// project is loaded from its file and its tree built, down to the locators whose dialogs the
    /// details pane shows.
    /// </summary>
    public class ProjectViewModelTests : IDisposable
    {
        private readonly string fileName = Path.Combine(Path.GetTempPath(), "i19c-" + Guid.NewGuid().ToString("N") + ".fpr");

        public void Dispose()
        {
            File.Delete(fileName);
        }

        [Fact]
        public void OpenLoadsTheProjectFileAndBuildsTheTreeOfItsClassesAndLocators()
        {
            var saved = new CscProjectClass();
            var invoice = saved.AddClass("Invoice", "");
            saved.AddClass("InvoiceDE", "Invoice");
            var locator = new CscLocatorDefClass();
            locator.Name = "TotalLocator";
            invoice.Locators.Add(locator);
            saved.Save(fileName);

            var viewModel = new ProjectViewModel();
            viewModel.Open(fileName);

            Assert.Equal(Path.GetFileNameWithoutExtension(fileName), viewModel.Project.Name);
            Assert.Same(viewModel.CscProject, viewModel.Project.CscProject);
            Assert.Same(viewModel.Project, viewModel.CurrentProject);
            var projectClass = Assert.IsType<ProjectClass>(Assert.Single(viewModel.Project.SubNodes));
            var invoiceNode = Assert.IsType<DocumentClass>(Assert.Single(projectClass.SubNodes.OfType<Classes>().Single().SubNodes));
            Assert.Equal("Invoice", invoiceNode.Name);
            Assert.Equal("InvoiceDE", invoiceNode.SubNodes.OfType<Classes>().Single().SubNodes.Single().Name);

            // The locator node leads to its definition and its class, as the details pane starts its dialog.
            ILocator locatorNode = Assert.IsType<Locator>(Assert.Single(invoiceNode.SubNodes.OfType<Locators>().Single().SubNodes));
            Assert.Equal("TotalLocator", locatorNode.CscLocatorDef.Name);
            Assert.Same(invoiceNode, locatorNode.Class);
        }

        [Fact]
        public void ASavedOrDeletedBenchmarkMarksTheOpenProjectModified()
        {
            new CscProjectClass().Save(fileName);
            var viewModel = new ProjectViewModel();
            viewModel.Open(fileName);
            Assert.False(viewModel.Project.Modified);

            Messenger.Default.Send(new ProjectModifiedMessage());

            Assert.True(viewModel.Project.Modified);
        }
    }
}
