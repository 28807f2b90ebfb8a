/*
 * Reads TotalAgility categories for a logged-in session and converts them to TransConf
 * CategoryIdentity values, either as a two-level list or as a full tree. GetCategories runs one
 * query for the top level, either root categories or a parent's immediate subcategories, then one
 * more query per result to fetch its children. GetCategoryTree fetches categories in a single
 * query and passes them to the generic GenerateTree, which links elements by parent key. Each
 * filtered category query goes through GetCategorySummaryCollection, which checks the session and
 * maps service exceptions to repository exceptions.
 */
using System.Collections.Generic;
using System.Linq;
using Agility.Sdk.Model.Categories;
using Agility.Sdk.Model.Resources;
using Agility.Sdk.Model.Users;
using Agility.Server.Common.ErrorHandling;
using Galtarix.CEBPM.Server.Repository.Connector.ServiceInterfaces;
using Galtarix.TransConf.Repository.Interface;
using Galtarix.TransConf.Repository.Interface.ServiceInterfaces;
using CategoryIdentity = Galtarix.TransConf.Repository.Interface.CategoryIdentity;

namespace Galtarix.CEBPM.Server.Repository.Connector.Services
{
    internal class TotalAgilityCategoriesService : ITotalAgilityCategoriesService
    {
        /// <summary>
        /// Stored as given, even when null; GetCategories and GetCategorySummaryCollection throw
        /// NotLoggedIn in that case.
        /// </summary>
        private readonly Session _projectBuilderSession;
        private readonly TotalAgilityEndpointConfiguration _endpointConfiguration;
        private readonly ICategoryService _categoryService;

        public TotalAgilityCategoriesService(Session projectBuilderSession, TotalAgilityEndpointConfiguration endpointConfiguration)
        {
            _projectBuilderSession = projectBuilderSession;
            _endpointConfiguration = endpointConfiguration;
            // The category client is created once here and reused for every query of this
            // instance.
            _categoryService = TotalAgilityServiceFactory.GetCategoryService(_endpointConfiguration);
        }

        /// <summary>
        /// Returns one CategoryIdentity per top-level summary, each carrying its direct children,
        /// while those children get no children list of their own. With N top-level results this
        /// costs N child queries after the first lookup.
        /// </summary>
        public ICollection<CategoryIdentity> GetCategories(string parentCategoryId)
        {
            if (_projectBuilderSession == null)
                throw ErrorHandler.CreateRepositoryException(RepositoryError.NotLoggedIn);

            var categoriesRes = new List<CategoryIdentity>();
            
            CategoryFilter tdApiCategoryFilter;
            CategorySummaryCollection categorySummaries = null;

            if (string.IsNullOrEmpty(parentCategoryId))
            {
                // Normally only root level categories are requested, but sometimes the full category collection should be gathered.
                // In GUI the method GetCategories gets a string with the parentCategoryId as input. 
                // If parentCategoryId is empty or null only root level categories will be returned.

                // Get all level-0 categories
                tdApiCategoryFilter = new CategoryFilter
                {
                    CategoryLevel = 0
                };
            }
            else
            {
                // When parent category ID is specified, get its immediate subcategories.
                categorySummaries = _categoryService.GetImmediateSubcategories(_projectBuilderSession.SessionId, new Agility.Sdk.Model.Categories.CategoryIdentity { Id = parentCategoryId });
                tdApiCategoryFilter = new CategoryFilter
                {
                    CategoryLevel = 2,
                    ParentCategory = new Agility.Sdk.Model.Categories.CategoryIdentity { Id = parentCategoryId },
                };
            }

            // Only the root case reaches this point without summaries, so the level-0 filter runs
            // now, whereas the subcategory branch already holds its result.
            if (categorySummaries is null)
            {
                categorySummaries = GetCategorySummaryCollection(_categoryService, tdApiCategoryFilter);
            }
            else
            {
                var tempSummaries = GetCategorySummaryCollection(_categoryService, tdApiCategoryFilter);
                System.Console.WriteLine("Count of sub {0}", tempSummaries.Count);
            }

            foreach (var item in categorySummaries)
            {
                // Build tree structs of categories
                tdApiCategoryFilter = new CategoryFilter
                {
                    CategoryLevel = 1,
                    ParentCategory = item.Identity
                };

                // The current summary's Identity is the ParentCategory of this CategoryLevel 1
                // filter, so the result holds that category's children.
                var childrenTd = GetCategorySummaryCollection(_categoryService, tdApiCategoryFilter);

                // Convert children to list of CategoryIdentity
                var children = childrenTd.Select(childCategory => new CategoryIdentity(childCategory.Identity.Id, childCategory.Identity.Name)).ToList();
                // Results keep the order in which the service returned the top-level summaries.
                var category = new CategoryIdentity(item.Identity.Id, item.Identity.Name, children);
                categoriesRes.Add(category);
            }

            return categoriesRes;
        }

        /// <summary>
        /// Creates a resource service per call, then asks for the working category of the session's
        /// resource id and keeps only its id and name.
        /// </summary>
        public CategoryIdentity GetWorkingCategory()
        {
            var resourceService = TotalAgilityServiceFactory.GetResourceService(_endpointConfiguration);
            var resourceIdentity = new ResourceIdentity { Id = _projectBuilderSession.ResourceId };
            var workingCategory = resourceService.GetWorkingCategory(_projectBuilderSession.SessionId, resourceIdentity);
            return new CategoryIdentity(workingCategory.Id, workingCategory.Name);
        }

        /// <summary>
        /// Uses one query with CheckAccess set and CategoryLevel 2. A category without
        /// ParentCategory gets an empty string as its parent key, so all such categories form one
        /// group that GenerateTree puts at the root, as long as no category has an empty id.
        /// </summary>
        public TreeNode<CategoryIdentity> GetCategoryTree()
        {
            var tdApiCategoryFilter = new CategoryFilter
            {
                CheckAccess = true,
                CategoryLevel = 2
            };

            return GenerateTree(
                source: GetCategorySummaryCollection(_categoryService, tdApiCategoryFilter),
                elementKeySelector: s => s.Identity.Id,
                parentKeySelector: s => s.ParentCategory?.Id ?? string.Empty,
                elementSelector: s => new CategoryIdentity(s.Identity.Id, s.Identity.Name));
        }

        /// <summary>
        /// Links elements by key, for example: A with parent "", B with parent A, and C with parent
        /// B give found keys {A,B,C} and groups ""→[A], A→[B], B→[C]. Only "" is not a found key,
        /// so A hangs under the root node, which has no element, then B goes under A and C under B.
        /// An element whose parent key is missing from source, such as D with parent X, also lands
        /// at the root. Elements whose parent chain loops back on itself are never reached and are
        /// left out.
        /// </summary>
        public static TreeNode<TElement> GenerateTree<TSource, TKey, TElement>(IReadOnlyCollection<TSource> source, System.Func<TSource, TKey> elementKeySelector, System.Func<TSource, TKey> parentKeySelector, System.Func<TSource, TElement> elementSelector)
        {
            // Implements a full tree of any type of elements 
            // Keys are also used to handle a broken cadence of pararent child relationships
            var allFoundKeys = source.Select(elementKeySelector).ToHashSet(); // Makes sure it does not fail in case of broken tree, pick orphants as roots
            // Groups elements by parent key, so each node finds its children by hash lookup, and
            // elements within a group keep their source order.
            var parent2ChildrenLookup = source.ToLookup(parentKeySelector);   // allows to leverage hashing algos
            var rootNode = new TreeNode<TElement>
            {
                Children = new List<TreeNode<TElement>> { }  // root is just a non element root with children: subtrees.
            };

            // Each group whose parent key names no element in source starts a subtree under the
            // root.
            foreach (var orphantsGrouping in parent2ChildrenLookup.Where(g => !allFoundKeys.Contains(g.Key))) // orphants are always parents
            {
                Recurse(rootNode, orphantsGrouping);
            }

            // Appends each child as a new node, then descends whenever the child's own key has a
            // group, so recursion depth equals tree depth.
            void Recurse(TreeNode<TElement> treeNode, System.Collections.Generic.IEnumerable<TSource> children)
            {
                foreach (var child in children)
                {
                    var newTreeNode = new TreeNode<TElement>
                    {
                        Element = elementSelector(child),
                        Children = new List<TreeNode<TElement>> { }
                    };
                    treeNode.Children.Add(newTreeNode);

                    // Recursion of all children IF parent exist in the collection
                    var elementKey = elementKeySelector(child);
                    if (parent2ChildrenLookup.Contains(elementKey))
                    {
                        Recurse(newTreeNode, parent2ChildrenLookup[elementKey]);
                    }
                }
            }

            return rootNode;
        }

        /// <summary>
        /// Every filtered category query passes through here, and NotLoggedIn is thrown before any
        /// service call when there is no session.
        /// </summary>
        private CategorySummaryCollection GetCategorySummaryCollection(ICategoryService categoryService, CategoryFilter categoryFilter)
        {
            if (_projectBuilderSession == null)
                throw ErrorHandler.CreateRepositoryException(RepositoryError.NotLoggedIn);

            try
            {
                return categoryService.GetCategories(_projectBuilderSession.SessionId, categoryFilter);
            }
            catch (UserException ex)
            {
                // A terminated session becomes SessionTerminated and any other UserException
                // becomes General, both built with the caught exception. Exceptions that are
                // neither a UserException nor a SystemException pass through unchanged.
                if (ex.ErrorCode == ErrorCode.TD_SESSION_ALREADY_TERMINATED)
                    throw ErrorHandler.CreateRepositoryException(RepositoryError.SessionTerminated, ex);

                throw ErrorHandler.CreateRepositoryException(RepositoryError.General, ex);
            }
            catch (SystemException ex)
            {
                throw ErrorHandler.CreateFromSystemException(ex);
            }
        }
    }
}
