/*
 * Serves the product list and product edit views, and saves edited products. Each action reads or
 * writes through an IProductRepository. It answers with JSON when the request's Accept types
 * include application/json, and otherwise with a view or a redirect.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using System.Web;
using System.Web.Mvc;
using VMWorkshop.Domain;
using VMWorkshop.Web.Models.ViewModels;
using AutoMapper;

namespace VMWorkshop.Web.Controllers
{
    public class ProductsController : Controller
    {
        private IProductRepository _repository = null;

        public ProductsController(IProductRepository repository) {
            _repository = repository;
        }

        /// <summary>
        /// Without an injected repository, it falls back to a concrete ProductRepository.
        /// </summary>
        public ProductsController() : this(new ProductRepository()) { }

        /// <summary>
        /// Delegates to List, so both routes give the same response.
        /// </summary>
        public ActionResult Index() {
            return List();
        }

        public ActionResult List() {
            IList<Product> allProducts = _repository.GetAll();
            // AutoMapper converts every domain product into a list row.
            IList<ProductListView> productListing = Mapper.Map<IList<Product>, IList<ProductListView>>(allProducts);
            // AcceptTypes can be null when no Accept header is sent. Contains matches only an
            // entry equal to the exact string.
            if (Request.AcceptTypes != null && Request.AcceptTypes.Contains("application/json")) {
                // AllowGet is required because this JSON is returned for a GET request.
                return Json(productListing, JsonRequestBehavior.AllowGet);
            }
            return View(productListing);
        }

        public ActionResult Edit(int id) {
            Product matchingProduct = _repository.GetProductById(id);
            ProductEditView editView = ProductEditView.ToProductEditView(matchingProduct);
            if (Request.AcceptTypes != null && Request.AcceptTypes.Contains("application/json")) {
                return Json(editView, JsonRequestBehavior.AllowGet);
            }
            return View(editView);
        }

        [AcceptVerbs(HttpVerbs.Post)]
        public ActionResult Persist(ProductEditView edit) {
            // The posted view model is turned into a detached Product carrying the edited values.
            Product updatedProduct = ProductEditView.ToProduct(edit);

            Product persistentProduct = _repository.GetProductById(updatedProduct.ProductId);
            // Copies the edited fields onto the stored instance. The repository then persists its
            // own loaded object rather than the detached one.
            persistentProduct = Mapper.Map<Product, Product>(updatedProduct, 
                                                             persistentProduct);

            _repository.Persist(persistentProduct);

            if (Request.AcceptTypes != null && Request.AcceptTypes.Contains("application/json")) {
                return Json("success");
            }

            // After a successful save, browsers are redirected to the listing.
            return RedirectToAction("List");
        }
    }
}
